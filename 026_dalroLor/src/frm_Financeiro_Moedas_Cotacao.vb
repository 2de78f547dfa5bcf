' Keeps the dated exchange-rate quotes of the currency open on frm_Financeiro_Moedas in
' TBL_FINANCEIRO_MOEDAS_COTACAO, and can push a saved rate into linked contract prices. Load reads
' the user's rights into TbPermissoes and starts a blank record; Shown then copies the currency
' header and fills the grid, or loads one requested item. Toolbar clicks only send shortcut keys,
' so every action runs through the form's KeyDown dispatcher into Novo, Gravar, Relatorio,
' Alterar, Excluir or Cancelar. Records are found by the shared Codigo_Pesquisado, which must be
' set to an item number before Localizar runs and which Localizar resets to 0. After each load,
' Controla_Botoes(4) snapshots the screen and logs differences against the previous snapshot.
Imports System.ComponentModel
Imports System.Text
Imports ADODB

Imports Mivorio.Empresarial.Servico

Public Class frm_Financeiro_Moedas_Cotacao
    ''' <summary>
    ''' Single-record cursor shared by Localizar and Gravar. Localizar closes and reopens it on the
    ''' view for one item. Gravar opens it on the table only when it is closed. When it is already
    ''' open, Gravar writes through whatever Localizar left in it: AddNew for a new record, or an
    ''' in-place change of the current row when lbl_ID holds an ID.
    ''' </summary>
    Dim TbMoeda_Cotacao As New ADODB.Recordset
    Dim TbMoeda_Cotacao_Total As New ADODB.Recordset

    ''' <summary>
    ''' Rights row read by Controla_Botoes, Relatorio and FormClosing through its X_INCLUIR,
    ''' X_ALTERAR and X_EXCLUIR fields, so it must be open on a row before any of them runs. Load
    ''' fills it first for that reason.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Grid row index of the last double-clicked quote. Carrega_Grid_Itens reselects this row after
    ''' each reload, and Excluir moves it up one after a delete. At 0 or below, no row is
    ''' reselected.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Screen snapshots used for the change log. ReDim (0) leaves a one-element array, which
    ''' Controla_Botoes(4) treats as "no baseline" because it logs only when the previous array has
    ''' more than one element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens TbPermissoes on the permissions view, filtered by this form's Name and Codigo_Usuario.
    ''' When the row grants none of the three rights, it appends " - SOMENTE LEITURA" to the
    ''' caption. No value is assigned to the function, so it returns the Byte default of 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text paint before the blocking query runs; the other
            ' methods use the same pattern.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND " & _
                                                                                "(CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                If (TbPermissoes!X_INCLUIR = False) And (TbPermissoes!X_EXCLUIR = False) And (TbPermissoes!X_ALTERAR = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The indices are positions in the main form's shared image list, so reordering that list
    ''' changes the icons of these buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            Nav_Bar.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the field state and the toolbar from the user's rights and a mode: 1 for new, 3 for
    ''' edit, 4 after a record is loaded or cancelled. Any other value changes nothing except the
    ''' status text. Habilita_Campo is called with 1 or 2 depending on the rights checked.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' With none of the three rights, this read-only branch applies whatever the mode, so
            ' Comando is ignored.
            If (TbPermissoes!X_INCLUIR = False) And (TbPermissoes!X_EXCLUIR = False) And (TbPermissoes!X_ALTERAR = False) Then

                Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False

                btn_Salvar.Enabled = False

                btn_Editar.Enabled = False

                btn_Excluir.Enabled = False


            Else
                Select Case Comando
                    Case 1
                        'Novo
                        If TbPermissoes!X_INCLUIR = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If
                        ' A new record starts without a baseline, so the next mode 4 after saving
                        ' logs nothing for it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True


                        ' The next item number is computed from the currency form's code label
                        ' rather than ed_Moeda. This is why Novo(0) in Load, which runs before
                        ' Shown copies the header, still numbers against the right currency.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_MOEDAS_COTACAO", "CD_MOEDA = " & frm_Financeiro_Moedas.lbl_Cod.Text)
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()


                    ' Without X_ALTERAR, this mode leaves every button and field as it was.
                    Case 3
                        'Editar
                        If TbPermissoes!X_ALTERAR = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False
                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If
                    Case 4
                        'Cancelar 
                        Procedures.Habilita_Campo(2, Me)

                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' The screen just loaded is compared with the previous snapshot and then
                        ' becomes the new baseline. For example: a quote is loaded at 5,00000,
                        ' edited to 5,20000 and saved. Gravar reloads it through Localizar, this
                        ' snapshot differs from the baseline, and Grava_Vetor_Dados_Tela receives
                        ' both under lbl_ID.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_MOEDAS_COTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A quote that was never saved (non-numeric lbl_ID) is saved first; if it still has no ID
    ''' afterwards, no report is produced. For a saved quote in edit mode, a user who may alter is
    ''' offered a save first. The report is then filtered to the whole currency, not to one quote.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(Me.lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(Me.lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes!X_ALTERAR = True Then

                    'Salva Cadastro
                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If

                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared formula must be set before Centra_Relatorio runs. Val turns ed_Moeda "7"
            ' into the filter "{SEL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA} = 7"; non-numeric text
            ' gives 0.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_MOEDAS_COTACAO.CD_MOEDA} = " & Val(Me.ed_Moeda.Text)


            Procedures.Centra_Relatorio("rel_Financeiro_Moedas_Cotacao.lay", _
                                              "COTAÇÃO.", _
                                               "Relatório Financeiro de Cotação de Moedas", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' The Edit shortcut reaches this method even when the button is disabled, so the
            ' button's state is the real permission gate. Excluir, Gravar and Novo(0) follow the
            ' same rule.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Controla_Botoes(3)
            If txt_VlCotacao.Enabled = True Then
                txt_VlCotacao.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A saved quote is re-read from the database by its item number, which discards the
            ' typed changes and ends in mode 4. An unsaved one is cleared and restarted as new,
            ' which also recomputes its item number.
            If IsNumeric(Me.lbl_ID.Text) = True Then
                ' Localizar searches by CD_ITEM plus the current currency, not by lbl_ID, so the
                ' item number is the key passed here.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the shown quote by currency and item, renumbers the rest, reloads the grid and
    ''' starts a blank record. Only a quote loaded with a numeric lbl_ID can be deleted, and the
    ''' confirmation defaults to No.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            If IsNumeric(Me.lbl_ID.Text) = False Then
                MsgBox("Nenhuma Cotação Selecionada. Selecione uma Cotação com 2 cliques na Tabela!", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(Me.lbl_ID.Text) = True Then
                If MsgBox("Confirma Exclusão Cotação Nr. : " & Me.ed_Item.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                Else
                    Procedures.Loading_Inicia(False)
                    Deleta_Dados("TBL_FINANCEIRO_MOEDAS_COTACAO", "(CD_MOEDA = " & Val(ed_Moeda.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                    ' The deleted row disappears, so the selection moves to the row above;
                    ' deleting grid row 4 reselects row 3 after the reload.
                    Linha_Atual = Linha_Atual - 1
                    ' Renumbering has to finish before the grid reload so the grid shows the
                    ' closed-up numbers.
                    Atualiza_Numero_Item()
                End If
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If
            Carrega_Grid_Itens()
            ' Mode 2 skips Novo's enable check and save prompt, and closes TbMoeda_Cotacao so the
            ' deleted row is not reused by the next Gravar.
            Novo(2)

            If txt_VlCotacao.Enabled = True Then
                txt_VlCotacao.Focus()
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Counts the contracts on this currency (active or not). If there are any and the user agrees,
    ''' it runs three updates in this order: contract headers, fixed values, variable values. Each
    ''' multiplies the stored VL_CONVERTIDO by the rate now in txt_VlCotacao and rounds to 2
    ''' decimals; for example, 100 at a rate of 5,25 becomes 525.00.
    ''' </summary>
    Private Sub AtualizarCotacaoContratos()
        Dim quantidade As Integer = retornarValorConsulta(Of Integer)("SELECT count(*) FROM TBL_CONTRATOS_GESTAO WHERE CD_MOEDA =" & Val(ed_Moeda.Text), 0, False)

        If quantidade > 0 AndAlso MsgBox("Existem Contratos Vinculados a Moeda, atualizar o valor dos serviços?", vbQuestion + vbYesNo, "Atenção") = vbYes Then
            ConexaoBd.CnBanco.Execute(RetornarSqlAtualizacaoCotacaoContratos)
            ConexaoBd.CnBanco.Execute(RetornarSqlAtualizacaoServicosFixos)
            ConexaoBd.CnBanco.Execute(RetornarSqlAtualizacaoServicosVariaveis)
        End If
    End Sub
    Private Function RetornarSqlAtualizacaoCotacaoContratos() As String
        Dim sql As New StringBuilder

        sql.AppendLine("UPDATE TBL_CONTRATOS_GESTAO")
        ' CDbl reads the text in the current culture and the invariant ToString writes it with a
        ' dot. For example, "5,25000" under a comma-decimal culture becomes the SQL literal 5.25.
        sql.AppendLine(String.Format("   SET VL_CONTRATO = round((VL_CONVERTIDO * {0}),2),", CDbl(txt_VlCotacao.Text).ToString(Globalization.CultureInfo.InvariantCulture)))
        ' The contract also keeps the rate it was repriced with.
        sql.AppendLine(String.Format("   VL_COTACAO = {0}", CDbl(txt_VlCotacao.Text).ToString(Globalization.CultureInfo.InvariantCulture)))
        sql.AppendLine(String.Format("WHERE CD_MOEDA = {0} AND X_ATIVO = 1", Val(ed_Moeda.Text)))

        Return sql.ToString
    End Function
    Private Function RetornarSqlAtualizacaoServicosFixos() As String
        Dim sql As New StringBuilder

        sql.AppendLine("UPDATE TBL_CONTRATOS_GESTAO_VALORES_FIXOS")
        ' Only active fixed values that belong to an active contract of this currency are
        ' repriced, through the join on CD_CONTRATO.
        sql.AppendLine(String.Format("   SET VL_VALOR = round((TBL_CONTRATOS_GESTAO_VALORES_FIXOS.VL_CONVERTIDO * {0}),2)", CDbl(txt_VlCotacao.Text).ToString(Globalization.CultureInfo.InvariantCulture)))
        sql.AppendLine("FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS")
        sql.AppendLine("INNER JOIN TBL_CONTRATOS_GESTAO ON TBL_CONTRATOS_GESTAO.CD_CONTRATO = TBL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_CONTRATO AND")
        sql.AppendLine("                                   TBL_CONTRATOS_GESTAO.X_ATIVO = 1")
        sql.AppendLine(String.Format("WHERE CD_MOEDA = {0} AND TBL_CONTRATOS_GESTAO_VALORES_FIXOS.X_ATIVO = 1", Val(ed_Moeda.Text)))

        Return sql.ToString
    End Function
    Private Function RetornarSqlAtualizacaoServicosVariaveis() As String
        Dim sql As New StringBuilder

        sql.AppendLine("UPDATE TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")
        ' Variable values reach their contract through CD_CONTRATO_VINCULADO rather than
        ' CD_CONTRATO; otherwise the same active-only rules as for fixed values apply.
        sql.AppendLine(String.Format("   SET VL_UNITARIO = round((TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.VL_CONVERTIDO * {0}),2)", CDbl(txt_VlCotacao.Text).ToString(Globalization.CultureInfo.InvariantCulture)))
        sql.AppendLine("FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS")
        sql.AppendLine("INNER JOIN TBL_CONTRATOS_GESTAO ON TBL_CONTRATOS_GESTAO.CD_CONTRATO = TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_CONTRATO_VINCULADO AND")
        sql.AppendLine("                                   TBL_CONTRATOS_GESTAO.X_ATIVO = 1")
        sql.AppendLine(String.Format("WHERE CD_MOEDA = {0} AND TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.X_ATIVO = 1", Val(ed_Moeda.Text)))

        Return sql.ToString
    End Function
    ''' <summary>
    ''' Validates, writes one quote row, reloads it, then optionally reprices contracts. Validation
    ''' errors are placed on frm_Principal.ErrorProvider, and any error already there, including one
    ''' set by a field's Validating handler, stops the save.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Formatting first guarantees the rate text is numeric, so the comparison with 0 below
            ' can convert it.
            Formata_Campos()

            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The string is converted to Double for the comparison; "0,00000", as Formata_Campos
            ' leaves an empty field, is flagged.
            If txt_VlCotacao.Text <= 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlCotacao, "Valor da Cotação deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(Me.txt_DtCotacao.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtCotacao, "Data da Cotação Inválida.", ErrorIconAlignment.MiddleLeft)
            End If


            frm_Principal.st_Status.Text = "Aguarde... Verificando se ja Existe Cotação."
            Application.DoEvents()

            ' The duplicate-date check runs only for new records with a valid date. It compares
            ' DT_COTACAO with the typed date, sent as yyyy-MM-dd and converted with style 102.
            If IsNumeric(Me.lbl_ID.Text) = False And IsDate(Me.txt_DtCotacao.Text) = True Then
                If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "CD_MOEDA = " & Val(ed_Moeda.Text) & " AND DT_COTACAO = CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtCotacao.Text), "yyyy-MM-dd") & "', 102)") > 0 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtCotacao, "Já Existe Cotação para a Data Digitada.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' When Verifica_ErrorProvider reports a flagged field, focus moves to the error and
            ' nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            Dim Sql As String

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbMoeda_Cotacao
                ' A closed cursor (fresh form or after Novo(2)) is opened on the table with a
                ' fixed CD_MOEDA = 0 filter, giving AddNew an updatable cursor with the table's
                ' columns.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    Sql = String.Empty
                End If

                ' CD_USUARIO is written only when inserting; CD_USUARIOAT is rewritten on every
                ' save.
                If IsNumeric(Me.lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields!CD_USUARIO.Value = Codigo_Usuario
                End If

                .Fields!CD_ITEM.Value = Me.ed_Item.Text
                .Fields!CD_MOEDA.Value = Me.ed_Moeda.Text
                .Fields!CD_USUARIOAT.Value = Codigo_Usuario


                .Fields!DT_COTACAO.Value = Me.txt_DtCotacao.Text
                .Fields!VL_COTACAO.Value = CDbl(Me.txt_VlCotacao.Text)
                .Fields!DT_ATUALIZACAO.Value = Busca_DataHora_Servidor(4)


                .Update()

            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its ID from Busca_Identity. Both branches then reload by item so the
            ' screen shows the stored values and mode 4 logs the changes.
            If IsNumeric(Me.lbl_ID.Text) = False Then
                Me.lbl_ID.Text = Busca_Identity("TBL_FINANCEIRO_MOEDAS_COTACAO")

                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            ' Repricing runs after the reload, so it uses the rate as Localizar read it back from
            ' the database. If X_Novo_Registro_Item is set, the New shortcut is queued to start
            ' another quote.
            AtualizarCotacaoContratos()
            Carrega_Grid_Itens()
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Discards the pending insert or edit when the cursor is open on a row, so the next
            ' Gravar does not start from a half-filled row.
            If TbMoeda_Cotacao.State = 1 AndAlso Not TbMoeda_Cotacao.BOF AndAlso Not TbMoeda_Cotacao.EOF Then TbMoeda_Cotacao.CancelUpdate()
            Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing while Codigo_Pesquisado is 0. Otherwise it reopens TbMoeda_Cotacao on the view
    ''' for that item of the current currency and copies the columns into the controls; a NULL or
    ''' unparsable column leaves its control untouched. It then refreshes the grid and switches to
    ''' mode 4.
    ''' </summary>
    Private Sub Localizar()
        Try


            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            ' The matching Loading_Fim is called by Carrega_Grid_Itens at the end of the normal
            ' path, or directly below when nothing is found.
            Procedures.Loading_Inicia(False)

            Dim Sql As String

            With TbMoeda_Cotacao
                If .State = 1 Then
                    .Close()
                End If
                Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_ITEM = " & Codigo_Pesquisado & ")" & " AND(CD_MOEDA = " & Val(ed_Moeda.Text) & ")"
                ' Open takes the connection and client cursor set in Load. The client cursor is
                ' what makes RecordCount below return a real count.
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                ' Resetting here means a later Localizar call without a newly set item number
                ' returns at once.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' When no row matches, the screen keeps what Type_Cast left and the buttons stay
                ' as they were.
                If .RecordCount <= 0 Then
                    Procedures.Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields!CD_ID.Value) = True Then
                    Me.lbl_ID.Text = .Fields!CD_ID.Value
                End If
                If IsNumeric(.Fields!CD_ITEM.Value) = True Then
                    Me.ed_Item.Text = .Fields!CD_ITEM.Value
                End If
                If IsNumeric(.Fields!VL_COTACAO.Value) = True Then
                    Me.txt_VlCotacao.Text = .Fields!VL_COTACAO.Value
                End If
                If IsDate(.Fields!DT_COTACAO.Value) = True Then
                    Me.txt_DtCotacao.Text = .Fields!DT_COTACAO.Value
                End If

                If IsDate(.Fields!DT_CADASTRO.Value) = True Then
                    lbl_DtCadastro.Text = .Fields!DT_CADASTRO.Value
                End If
                If IsDate(.Fields!DT_ATUALIZACAO.Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields!DT_ATUALIZACAO.Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields!DS_LOGIN.Value) = False Then
                    lbl_Usuario.Text = .Fields!DS_LOGIN.Value
                End If

                If IsDBNull(.Fields!DS_LOGINAT.Value) = False Then
                    lbl_UsuarioAt.Text = .Fields!DS_LOGINAT.Value
                End If

            End With

            Carrega_Grid_Itens()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Mode 0 is a user request: it respects btn_Novo and offers to save a record being typed. Mode
    ''' 2 comes from Excluir and closes the cursor. Both then clear the screen and enter mode 1,
    ''' which assigns the next item number.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then                      'Salva Cadastro
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbMoeda_Cotacao.State = 1 Then
                    TbMoeda_Cotacao.Close()
                End If
            End If
            Procedures.Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the currency code, name and user from frm_Financeiro_Moedas, which must still be
    ''' open. ed_Moeda is the key every query on this form filters by.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()
            Me.ed_Moeda.Text = frm_Financeiro_Moedas.lbl_Cod.Text
            Me.lab_Moeda.Text = frm_Financeiro_Moedas.txt_Moeda.Text
            Me.ed_Usuario.Text = frm_Financeiro_Moedas.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a new DataSet on each call and binds it through one BindingSource, so the navigation
    ''' bar and the grid move together. After the reload it reselects Linha_Atual and closes the
    ''' loading indicator opened by the caller.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Tb As New DataSet
            Dim bs As New BindingSource
            Dim Sql As String

            Sql = "SELECT * FROM DBO.SEL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & Val(Me.ed_Moeda.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Cotações."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(Sql, Tb, "SEL_FINANCEIRO_MOEDAS_COTACAO", 0)

            bs.DataSource = Tb
            bs.DataMember = Tb.Tables("SEL_FINANCEIRO_MOEDAS_COTACAO").TableName

            Nav_Bar.BindingSource = bs
            dgv_Detalhamento.DataSource = bs


            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If Linha_Atual > 0 Then
                    ' The grid selects its first row on binding, so that row is deselected before
                    ' the remembered row is selected.
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
                dgv_Detalhamento.Focus()
            End If
            Procedures.Loading_Fim(False)
            Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Any non-numeric rate text becomes 0. The value is rewritten with group separators and five
    ''' decimals in the current culture; for example, 1234.5 becomes "1,234.50000" under en-US.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(Me.txt_VlCotacao.Text) = False Then Me.txt_VlCotacao.Text = 0
            Me.txt_VlCotacao.Text = Format(CDbl(Me.txt_VlCotacao.Text), "#,####0.00000")

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The headers are aligned by column position. AutoGenerateColumns is turned off here, in Load,
    ''' before Shown binds the grid, so the designer columns are kept.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers the currency's quotes to 1..n in their current CD_ITEM order; for example, items
    ''' 1, 2, 4, 5 become 1, 2, 3, 4. Because rows are read in ascending order, every lower old
    ''' number has already moved to a lower slot. Each UPDATE's WHERE therefore still matches only
    ''' its own row.
    ''' </summary>
    Private Sub Atualiza_Numero_Item()
        Try
            Dim TbTemp As New ADODB.Recordset
            Dim Sql As String

            With TbTemp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_MOEDAS_COTACAO WHERE (CD_MOEDA = " & Val(Me.ed_Moeda.Text) & ") ORDER BY CD_ITEM"

                Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbTemp, Sql)
                Sql = String.Empty
                If .RecordCount > 0 Then
                    Dim Item As Integer = 1
                    .MoveFirst()
                    Do While (.EOF = False)
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_MOEDAS_COTACAO SET CD_ITEM = " & Item & " WHERE (CD_MOEDA = " & Val(ed_Moeda.Text) & ") AND (CD_ITEM = " & .Fields!CD_ITEM.Value & ")")
                        Item = Item + 1

                        .MoveNext()

                    Loop
                End If

                .Close()
                TbTemp = Nothing
            End With

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' State 1 means open in ADO, so only open recordsets are closed before their references are
    ''' dropped.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_Cotacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try

            If TbMoeda_Cotacao.State = 1 Then
                TbMoeda_Cotacao.Close()
            End If
            TbMoeda_Cotacao = Nothing

            If TbMoeda_Cotacao_Total.State = 1 Then
                TbMoeda_Cotacao_Total.Close()
            End If
            TbMoeda_Cotacao_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Procedures.Libera_Form(Me)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for every action; the toolbar buttons send these same keys. Each Cd_* code
    ''' fires only when Shift is not held, and the first match ends the handler.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_Cotacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_VlCotacao.Enabled = True Then
                    txt_VlCotacao.Focus()
                End If
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()

                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()

                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()

                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus is moved before Cancelar so the rate box is active when the record is
                ' reloaded or restarted.
                If txt_VlCotacao.Enabled = True Then
                    txt_VlCotacao.Focus()
                End If
                Cancelar()

                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Procedures.Informacao_Tabelas(Me, "TBL_FINANCEIRO_MOEDAS_COTACAO", "SEL_FINANCEIRO_MOEDAS_COTACAO")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

                Exit Sub
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Moedas_Cotacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try

            Procedures.Enter_Tab(Me, e)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Moedas_Cotacao_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Try
            ' When opened from another form with an item, the header is filled, that item is
            ' loaded and the setup below is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Carrega_Dados_Cabecalho()
                        Localizar()
                        Exit Sub
                    End If
            End Select

            ' Without a requested item, the header is filled before the grid because the grid
            ' query filters by ed_Moeda.
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                         "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Financeiro_Moedas_Cotacao_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try

            ' Rights are read first because Novo(0) below reaches Controla_Botoes, which reads
            ' TbPermissoes.
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Procedures.Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Imagens()
            Procedures.Carrega_Configuracoes_Formulario(Me)
            Procedures.Cria_TxtFoco(Me)
            ' Connection and client cursor are set once here. Localizar and Gravar open these
            ' recordsets later without passing a connection.
            With TbMoeda_Cotacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbMoeda_Cotacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Novo(0)

            Alinha_Header()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Applies only when the grid has rows and the user may alter. In edit mode the prompt offers
    ''' Yes/No/Cancel with Cancel as the default: Cancel keeps the form open, Yes saves, No drops
    ''' the errors. Afterwards, closing is blocked while any field error remains, for example after
    ''' a failed save.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_Cotacao_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If
            If TbPermissoes!X_Alterar = True Then

                'Salva Cadastro
                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar(0)
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, a No answer disposes this form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select

                End If
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Botoes Principal"
    ''' <summary>
    ''' Sending the shortcut instead of calling Novo keeps clicks and keys on the same KeyDown path,
    ''' with the same enable checks; the other buttons below do the same with their own codes.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")


        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Campos de Dados"
#Region "Valor Cotação"
    Private Sub txt_VlCotacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.GotFocus
        Try
            Procedures.ComFocus(Me, txt_VlCotacao, "Informa a Quantidade.", 0)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlCotacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCotacao.KeyPress
        ' Each typed character is replaced by the code NumerosD returns for it, given the box's
        ' current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCotacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCotacao.LostFocus
        Try
            Procedures.SemFocus(Me, txt_VlCotacao, 1)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlCotacao.Validating
        Try
            If txt_VlCotacao.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A positive rate clears the error on this box; a zero or negative rate is left for
            ' Gravar to flag.
            If txt_VlCotacao.Text > 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlCotacao, "", ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Data de Vencimento"
    Private Sub txt_DtCotacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtCotacao.GotFocus
        Procedures.ComFocus(Me, txt_DtCotacao, "Data de Cotação da Moeda.", 0)
    End Sub
    Private Sub txt_DtCotacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtCotacao.LostFocus
        Procedures.SemFocus(Me, txt_DtCotacao, 1)
    End Sub
    ''' <summary>
    ''' Enter on the date box offers to save when the date is empty or Format_Data accepts it. An
    ''' empty date then reaches Gravar, which flags it as invalid.
    ''' </summary>
    Private Sub txt_DtCotacao_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_DtCotacao.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(txt_DtCotacao.Text) = "" OrElse Format_Data(txt_DtCotacao, txt_DtCotacao.Text) Then
                If MsgBox("Confirma Gravar Cotação?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Gravar(0)
                End If
            End If
        End If
    End Sub
    Private Sub txt_DtCotacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtCotacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty date is flagged but focus may still leave. Whitespace-only text passes without a
    ''' flag. Text that Format_Data rejects cancels validation, so focus stays in the box.
    ''' </summary>
    Private Sub txt_DtCotacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtCotacao.Validating
        Try

            If txt_DtCotacao.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtCotacao, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            Else
                If Trim(txt_DtCotacao.Text) = "" Then
                    Exit Sub
                Else
                    If Format_Data(txt_DtCotacao, txt_DtCotacao.Text) = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region
#End Region

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try


            If Me.dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The grid's CD_ITEM cell becomes the search key, and the row index is kept so reloads
            ' reselect it.
            Codigo_Pesquisado = Me.dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            ' The chosen quote starts its own baseline, so it is not compared with the one shown
            ' before it.
            ReDim Vetor_Dados_Anterior(0)
            Call Localizar()

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & _
                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Only a saved quote (numeric lbl_ID) opens the change-history search, and frm_Nome is set
        ' to this form's Name first.
        If IsNumeric(Me.lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub btnBuscarCotacao_Click(sender As Object, e As EventArgs) Handles btnBuscarCotacao.Click
        Try
            ' The service fetches a quote for the currency. The newest item stored on the quote's
            ' date is then looked up, loaded, shown in the grid, and used to reprice contracts. If
            ' the lookup yields 0, Localizar returns at once. Errors appear as a plain message box
            ' rather than through Trata_Erros.
            Dim servicoMoeda As New FinanceiroMoeda(Codigo_Usuario)
            servicoMoeda.BuscarCotacaoMoeda(ed_Moeda.Text, Me.Name)
            Codigo_Pesquisado = retornarValorConsulta(Of Integer)(
                $"SELECT MAX(CD_ITEM) FROM TBL_FINANCEIRO_MOEDAS_COTACAO WHERE CD_MOEDA = {Val(ed_Moeda.Text)} AND CONVERT(DATE,DT_COTACAO) = '{Date.Parse(servicoMoeda.CotacaoMoeda.DataCotacao).ToString("yyyy-MM-dd")}'", 0, False)


            Localizar()
            Carrega_Grid_Itens()
            AtualizarCotacaoContratos()
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "Atenção")
        End Try
    End Sub
End Class
