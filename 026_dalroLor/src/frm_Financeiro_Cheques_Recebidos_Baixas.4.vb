' Settles (or only moves) received cheques for the current user. On Shown the form can prefill its
' filters from the row selected in the receivables settlement form and load the cheques. The
' Baixar button checks permissions and fields, writes each grid checkbox into a per-user temporary
' table keyed by CD_LANCAMENTO and CD_USUARIO, and then works through the flagged rows. For each
' flagged row it marks the cheque as settled unless the mode is transfer-only, appends a movement
' record and runs the credit-limit procedure, then calls Gera_Transferencia once and reloads the
' grid. The form shares state with the rest of the program through Variaveis globals (frm_Chamou,
' Codigo_Pesquisado, frm_Nome, Codigo_Usuario) and the single ConexaoBd.CnBanco connection.
Imports ADODB
Imports System.Data.OleDb
Imports System.ComponentModel


Partial Public Class frm_Financeiro_Cheques_Recebidos_Baixas
    Inherits System.Windows.Forms.Form

#Region "Configuração dos Botões do Menu ToolStripMenu"

    ''' <summary>
    ''' Form settings are applied before anything else, so the fields exist in their configured
    ''' state before values are copied into them or Formata_Campos runs.
    ''' </summary>
    Private Sub frm_Financeiro_Cheques_Recebidos_Baixas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Carrega_Configuracoes_Formulario(Me)

            Select Case Variaveis.frm_Chamou
                Case "frm_Financeiro_Baixa_Titulos_Contas_AReceber"
                    ' Codigo_Pesquisado is used here as a row index into the caller's receivables
                    ' grid. A value of 3, for example, reads the fourth row for the client, due
                    ' date and document number.
                    Me.txt_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Rows(Variaveis.Codigo_Pesquisado).Cells("CD_CLIENTE").Value
                    Me.lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Rows(Variaveis.Codigo_Pesquisado).Cells("DS_CLIENTE").Value
                    ' The due date fills both ends of the "bom para" range and the document number
                    ' fills both ends of the document range, so the search narrows to that single
                    ' title.
                    Me.txt_DtFinal_BomPara.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Rows(Variaveis.Codigo_Pesquisado).Cells("DT_VENCIMENTO").Value
                    Me.txt_DtInicial_BomPara.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Rows(Variaveis.Codigo_Pesquisado).Cells("DT_VENCIMENTO").Value
                    Me.txt_NrDocumento_Inicial.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Rows(Variaveis.Codigo_Pesquisado).Cells("NR_DOCUMENTO").Value
                    Me.txt_NrDocumento_Final.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.Rows(Variaveis.Codigo_Pesquisado).Cells("NR_DOCUMENTO").Value
                    ' The index is reset right after use, so a later open of this form does not
                    ' read the same receivables row again.
                    Variaveis.Codigo_Pesquisado = 0

                    ' Formata_Campos runs before Carrega_Cheques so the load sees the copied
                    ' filter values in their formatted form.
                    Call Formata_Campos()
                    Call Carrega_Cheques()

                ' Any other caller only gets the fields formatted, and the grid stays empty until
                ' the user searches.
                Case Else
                    Call Formata_Campos()
            End Select

        Catch Erro As Exception
            ' Errors are reported through Trata_Erros with the message and this method's name, and
            ' the form remains open.
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Index 1 of cmb_Somente_Transferir selects transfer-only mode. In that mode cheques are moved
    ''' between accounts without being marked as settled.
    ''' </summary>
    Private Sub btn_Baixar_Click(sender As Object, e As EventArgs) Handles btn_Baixar.Click
        Try
            Dim X_Somente_Transferir As Boolean = False
            If Me.cmb_Somente_Transferir.SelectedIndex = 1 Then
                X_Somente_Transferir = True
            End If

            ' The settlement permission X_Baixa_Cheque is checked only when cheques will actually
            ' be settled. A user without it can still run transfer-only mode.
            If Not X_Somente_Transferir Then
                If Not X_Baixa_Cheque Then
                    MsgBox("Usuário sem Permissão para Baixar Cheques!" + Constants.vbNewLine _
                         + "Verifique as Configurações do Usuário." + Constants.vbNewLine _
                         + "[Menu / Gerenciador Empresa / Cadastro de Usuários]", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' When the configuration X_Obriga_Conta_Corrente_Baixa_Cheque_Recebido is on, the
            ' entry account must be filled. Only blankness is tested here; a non-numeric value
            ' passes this check and is handled later by the IsNumeric branch.
            If X_Obriga_Conta_Corrente_Baixa_Cheque_Recebido Then
                If Me.txt_Conta_Corrente_Entrada.Text = "" Then
                    MsgBox("É Necessário Informar uma Conta Corrente" + Constants.vbNewLine _
                         + "de Entrada para Realizar a Baixa de Cheques.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            ' With no rows in the grid there is nothing to flag, so the routine returns before
            ' validation and without reloading.
            If Me.dgv_Cheques.RowCount <= 0 Then
                Exit Sub
            End If

            Dim Contador As Integer = 0

            ' These three checks only attach messages to the ErrorProvider and do not exit. The
            ' single decision to stop is made later by Verifica_ErrorProvider, which also sees
            ' messages left by the Validating handlers.
            If Not IsDate(Me.txt_DtRecebimento.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   Me.txt_DtRecebimento,
                                   "A Data de Baixa é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(Me.txt_Conta_Corrente.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   Me.txt_Conta_Corrente,
                                   "Código da Conta Corrente é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(Me.txt_Historico.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider,
                                   Me.txt_Historico,
                                   "Código do Histórico é Obrigatório.",
                                   ErrorIconAlignment.MiddleLeft)
            End If

            ' A True result from the period check stops the settlement before any row is written.
            If Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, Codigo_Filial, Me.txt_DtRecebimento.Text) Then
                Exit Sub
            End If

            ' If any control still carries an error message, the user is told and focus moves to
            ' the first flagged control, so nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' EndEdit commits a checkbox the user is still editing, so the X_BAIXAR values read
            ' below include the last click.
            Me.dgv_Cheques.EndEdit()
            Dim Comando_Builder As New OleDbCommandBuilder(Dt_Adapter)
            Dim Ds_Muda As DataTable

            Ds_Muda = Ds_Cheques.Tables(0).GetChanges

            'AKI EU PERCORRO UM LOOP GRAVANDO A TABELA DE CHEQUES A BAIXAR
            For Contador = 0 To Me.dgv_Cheques.RowCount - 1
                ' Each grid row's checkbox is written back to the temporary table, and
                ' Convert.ToInt32 turns True/False into 1/0. For example, a checked row with
                ' CD_LANCAMENTO 57 for user 12 becomes "SET X_BAIXAR = 1 WHERE CD_LANCAMENTO = 57
                ' AND CD_USUARIO = 12". The user filter keeps each user's selection apart.
                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR " _
                                        + "SET X_BAIXAR = " & Convert.ToInt32(Me.dgv_Cheques.Rows(Contador).Cells("X_BAIXAR").Value) _
                                        & " WHERE CD_LANCAMENTO = " & Me.dgv_Cheques.Rows(Contador).Cells("CD_LANCAMENTO").Value _
                                        & " AND CD_USUARIO = " & CStr(Variaveis.Codigo_Usuario))
            Next

            ' The count reads the temporary table rather than the grid, so only rows stored as
            ' flagged for this user count. With zero, no prompt appears and control falls through
            ' to the reload.
            If Busca_Count("TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR", "X_BAIXAR = 1 AND CD_USUARIO = " & CStr(Variaveis.Codigo_Usuario)) > 0 Then
                Dim Cnt_Msg As String = String.Empty
                ' Only the confirmation wording depends on the mode; the processing below branches
                ' on X_Somente_Transferir again.
                If Not X_Somente_Transferir Then
                    Cnt_Msg = "Confirma Baixar os Cheques?"
                Else
                    Cnt_Msg = "Confirma Movimentar os Cheques?"
                End If

                'AKI EU VOU GERAR OS LANÇAMNETOS PARA OS  CHEQUES BAIXADOS.
                If MsgBox(Cnt_Msg, vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then
                    ' The status text plus DoEvents lets the main window repaint before the long
                    ' loop starts.
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Cheques a Baixar."
                    Application.DoEvents()

                    Dim ADODB_CHQ_EXPORTA As New Recordset
                    Dim ADODB_CHQ_BAIXADOS_MOV As New Recordset
                    Dim Cnt_SQL As String = ""
                    Dim LONG_CD_CONTA_CORRENTE As Long = 0
                    ' X_Baixou becomes True once any flagged row has been processed, and it
                    ' chooses between the success and the "none settled" message.
                    Dim X_Baixou As Boolean = False

                    ' A client-side cursor is used so that RecordCount returns the real number of
                    ' flagged rows before the loop.
                    With ADODB_CHQ_EXPORTA
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Cnt_SQL = "SELECT * FROM DBO.TMP_FINANCEIRO_CHEQUES_RECEBIDOS_BAIXAR " _
                                        + "WHERE CD_USUARIO = " + CStr(Variaveis.Codigo_Usuario) + " AND X_BAIXAR = 1"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADODB_CHQ_EXPORTA, Cnt_SQL)
                        Cnt_SQL = String.Empty

                        If .RecordCount > 0 Then
                            .MoveFirst()
                            frm_Principal.st_Status.Text = "Aguarde... Baixando Cheques."
                            Application.DoEvents()

                            Do While Not .EOF
                                If Not X_Somente_Transferir Then
                                    ' In settle mode the cheque is marked X_BAIXADO = 1 with the
                                    ' date formatted as yyMMdd, the settlement account, the
                                    ' history code and the reference text. A blank reference is
                                    ' stored as NULL; otherwise single quotes are doubled, so it's
                                    ' becomes 'it''s'.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS " _
                                                            + "SET X_BAIXADO = 1, " _
                                                            + "DT_BAIXA = CONVERT(DATETIME,'" + Format(CDate(Me.txt_DtRecebimento.Text), "yyMMdd") + "', 102), " _
                                                            + "CD_CONTA_CORRENTE_BAIXA = " + Me.txt_Conta_Corrente.Text + ", " _
                                                            + "CD_HISTORICO_BAIXA = " + Me.txt_Historico.Text + ", " _
                                                            + "DS_REFERENTE_BAIXA = " & IIf(Trim(Me.txt_Referente.Text) = "", "NULL", "'" + Replace(Me.txt_Referente.Text, "'", "''") + "'") _
                                                            & " WHERE CD_LANCAMENTO = " & .Fields("CD_LANCAMENTO").Value)
                                End If

                                '########################################################################################################################
                                'AQUI EU VOU GRAVAR UMA MOVIMENTAÇÃO PARA O CHEQUE.
                                '########################################################################################################################
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Movimentação do Cheque."
                                Application.DoEvents()

                                With ADODB_CHQ_BAIXADOS_MOV
                                    ' The movement recordset is reused for every cheque, so if it
                                    ' is still open from the previous row (State 1) it must be
                                    ' closed before it is reopened.
                                    If .State = 1 Then
                                        .Close()
                                    End If

                                    .ActiveConnection = ConexaoBd.CnBanco
                                    .CursorLocation = CursorLocationEnum.adUseClient
                                    Cnt_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO " _
                                            & "WHERE (CD_LANCAMENTO = " & ADODB_CHQ_EXPORTA.Fields("CD_LANCAMENTO").Value & ")"
                                    ' A dynamic, pessimistic cursor over this cheque's existing
                                    ' movement rows is opened so that AddNew and Update can append
                                    ' one new row to the table.
                                    .Open(Cnt_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                                    Cnt_SQL = String.Empty

                                    .AddNew()
                                    .Fields("CD_LANCAMENTO").Value = ADODB_CHQ_EXPORTA.Fields("CD_LANCAMENTO").Value
                                    ' The item number comes from Busca_MaxItem limited to this
                                    ' CD_LANCAMENTO, so numbering is kept per cheque.
                                    .Fields("CD_ITEM").Value = Busca_MaxItem("CD_ITEM", "TBL_FINANCEIRO_CHEQUES_RECEBIDOS_MOVIMENTACAO", "CD_LANCAMENTO = " & ADODB_CHQ_EXPORTA.Fields("CD_LANCAMENTO").Value)
                                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                                    ' The outgoing account is chosen in this order: a numeric
                                    ' entry account typed by the user, then a positive result of
                                    ' Busca_Conta_Corrente_Movimentacao_Cheque, then the temporary
                                    ' row's CD_CONTA_CORRENTE if it is not null, then the
                                    ' settlement account. For example, a blank entry field, a
                                    ' lookup result of 0 and a stored account 5 give SAIDA = 5.
                                    If IsNumeric(Me.txt_Conta_Corrente_Entrada.Text) Then
                                        .Fields("CD_CONTA_CORRENTE_SAIDA").Value = Me.txt_Conta_Corrente_Entrada.Text
                                    Else
                                        LONG_CD_CONTA_CORRENTE = Busca_Conta_Corrente_Movimentacao_Cheque(ADODB_CHQ_EXPORTA.Fields("CD_LANCAMENTO").Value)

                                        If LONG_CD_CONTA_CORRENTE > 0 Then
                                            .Fields("CD_CONTA_CORRENTE_SAIDA").Value = LONG_CD_CONTA_CORRENTE
                                        Else
                                            If Not IsDBNull(ADODB_CHQ_EXPORTA.Fields("CD_CONTA_CORRENTE").Value) Then
                                                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = ADODB_CHQ_EXPORTA.Fields("CD_CONTA_CORRENTE").Value
                                            Else
                                                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = Me.txt_Conta_Corrente.Text
                                            End If
                                        End If
                                    End If

                                    ' The settlement account field always becomes the movement's
                                    ' incoming account, whatever was chosen as outgoing.
                                    .Fields("CD_CONTA_CORRENTE_ENTRADA").Value = Me.txt_Conta_Corrente.Text

                                    ' The history code was already required by the checks above,
                                    ' but a non-numeric value is still stored as DBNull here
                                    ' instead of failing the insert.
                                    If IsNumeric(Me.txt_Historico.Text) Then
                                        .Fields("CD_HISTORICO").Value = Me.txt_Historico.Text
                                    Else
                                        .Fields("CD_HISTORICO").Value = DBNull.Value
                                    End If

                                    ' X_BAIXAR is set on the movement only when settling, so
                                    ' transfer-only movements keep the column's default value.
                                    If Not X_Somente_Transferir Then
                                        .Fields("X_BAIXAR").Value = 1
                                    End If

                                    ' The reference text is copied to the movement observation
                                    ' only when X_Exportar_OBS_CHQ_Recebido is on and the text is
                                    ' not blank.
                                    If X_Exportar_OBS_CHQ_Recebido Then
                                        If Trim(Me.txt_Referente.Text) <> "" Then
                                            .Fields("DS_OBS").Value = Me.txt_Referente.Text
                                        End If
                                    End If

                                    ' The movement date is the date typed by the user, while
                                    ' DT_ATUALIZACAO comes from the server through
                                    ' Busca_DataHora_Servidor rather than the local clock.
                                    .Fields("DT_LANCAMENTO").Value = CDate(Me.txt_DtRecebimento.Text)
                                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    .Update()

                                End With

                                ' The credit-limit stored procedure runs only in settle mode. It
                                ' receives the cheque's CD_LANCAMENTO, the fixed arguments 4, 0,
                                ' 0, the user code and the cheque's CD_ENTIDADE.
                                If Not X_Somente_Transferir Then
                                    'AKI EU ATUALIZO A TABELA DE LIMITE DE CRÉDITO. 
                                    frm_Principal.st_Status.Text = "Aguarde... Gerando Limite de Crédito."
                                    Application.DoEvents()

                                    With ConexaoBd.CnBanco
                                        .Execute("SP_GERA_LIMITE_CREDITO " _
                                               & ADODB_CHQ_EXPORTA.Fields("CD_LANCAMENTO").Value & ", 4, 0, 0, " _
                                               & Variaveis.Codigo_Usuario & ", " _
                                               & ADODB_CHQ_EXPORTA.Fields("CD_ENTIDADE").Value)
                                    End With
                                End If

                                ' The flag is set after the movement row and the procedure call,
                                ' so a failure earlier in the same row leaves it unchanged for
                                ' that row.
                                X_Baixou = True
                                'Ja gravei a tabela de movimentação do cheque, movo para o proximo registro e volto
                                'para o inicio do loop de movimentação.
                                .MoveNext()
                            Loop

                            ' The movement recordset is closed once, after the last cheque, since
                            ' every iteration reopened it.
                            Fechar_Recordset(ADODB_CHQ_BAIXADOS_MOV)

                            ' Gera_Transferencia runs a single time after all flagged rows are
                            ' processed, and only when the query returned at least one row.
                            Gera_Transferencia()

                        End If

                        ' The export recordset is closed and released before the result message is
                        ' shown.
                        .Close()
                        ADODB_CHQ_EXPORTA = Nothing

                        ' The message reports whether any flagged row was processed in either
                        ' mode, not whether each row succeeded.
                        If X_Baixou Then
                            MsgBox("CHEQUES BAIXADOS COM SUCESSO!", vbOKOnly + vbInformation, My.Application.Info.Title)
                        Else
                            MsgBox("NENHUM CHEQUE FOI BAIXADO!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                        End If
                    End With
                End If

            End If

            ' The grid is reloaded after every path past validation, including a No answer or zero
            ' flagged rows, so it reflects the current table state.
            Call Carrega_Cheques()

        Catch Erro As Exception
            ' This routine opens no transaction, so updates and movement rows already executed
            ' before an error remain in the database.
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The button sends the key described by Busca_Descricao_Tecla for Cd_Pesquisar, wrapped in
    ''' braces as SendKeys syntax, so it behaves as if the user had pressed the configured search
    ''' key.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Exit works the same way, sending the key configured in Cd_Sair instead of closing the form
    ''' directly.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Type_Cast(Me) runs before Formata_Campos, so the fields are reformatted after they have been
    ''' reset.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            Call Type_Cast(Me)
            Call Formata_Campos()

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Copying the first document number into the last one makes a single-document search the
    ''' default, and the error marks on both fields are cleared.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            Me.txt_NrDocumento_Final.Text = Me.txt_NrDocumento_Inicial.Text
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#Region "Formatação de Datas"

    ''' <summary>
    ''' ComFocus receives the field and its hint text; SemFocus in the LostFocus handler below is
    ''' its counterpart.
    ''' </summary>
    Private Sub txt_DtRecebimento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.GotFocus
        Call ComFocus(Me, Me.txt_DtRecebimento, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRecebimento.LostFocus
        Call SemFocus(Me, Me.txt_DtRecebimento, 1)
    End Sub

    ''' <summary>
    ''' Each typed character passes through Numeros by its character code, and the returned code
    ''' replaces the keystroke, so the filtering is decided entirely by Numeros.
    ''' </summary>
    Private Sub txt_DtRecebimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is allowed to leave the field. Only a non-blank value that Format_Data rejects
    ''' cancels the move, and a blank date is caught later by the IsDate check in btn_Baixar.
    ''' </summary>
    Private Sub txt_DtRecebimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtRecebimento.Validating
        Try
            If Trim(Me.txt_DtRecebimento.Text) <> "" Then
                If Not Format_Data(Me.txt_DtRecebimento, Me.txt_DtRecebimento.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region

#Region "Botões de Acesso Rápido"

    ''' <summary>
    ''' The selected cheque's CD_LANCAMENTO is passed through Codigo_Pesquisado and frm_Nome is set
    ''' to "CHAMOU_CADASTRO" before frm_Financeiro_Cheques_Recebidos is opened centred in the main
    ''' MDI window.
    ''' </summary>
    Private Sub btn_Abrir_Click(sender As Object, e As EventArgs) Handles btn_Abrir.Click
        If Me.dgv_Cheques.RowCount > 0 Then
            Variaveis.Codigo_Pesquisado = CLng(Me.dgv_Cheques.CurrentRow.Cells("CD_LANCAMENTO").Value)
            Variaveis.frm_Nome = "CHAMOU_CADASTRO"

            Call CentraMDIFilho(frm_Principal, frm_Financeiro_Cheques_Recebidos, 0)
        End If
    End Sub

#End Region

#Region "Validação dos Campos"

    Private Sub txt_Referente_GotFocus(sender As Object, e As EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, Me.txt_Referente, "Dados de Referência.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(sender As Object, e As EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, Me.txt_Referente, 1)
    End Sub

    Private Sub txt_Historico_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico.GotFocus
        Call ComFocus(Me, Me.txt_Historico, "Código do Histórico.", 0)
    End Sub

    Private Sub txt_Historico_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico.LostFocus
        Call SemFocus(Me, Me.txt_Historico, 1)
    End Sub

    ''' <summary>
    ''' Pressing the key stored in Cd_Campo_Pesq opens the history search exactly as the button
    ''' does.
    ''' </summary>
    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Historico.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Historico_Click(sender, e)
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the result of Letras(e.KeyChar, True).
    ''' </summary>
    Private Sub txt_Historico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>
    ''' An empty code only sets the error message without cancelling, so the user can leave the
    ''' field, and btn_Baixar refuses to proceed later. A text equal to txt_DescCampo returns
    ''' without validation.
    ''' </summary>
    Private Sub txt_Historico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico.Validating
        Try
            If Me.txt_Historico.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else
                If Me.txt_Historico.Text = txt_DescCampo Then
                    Exit Sub
                End If

                ' A numeric code is looked up among active histories (X_ATIVO = 1). If no row is
                ' found, the error is set and the focus move is cancelled; if one is found, its
                ' description fills lbl_Historico and the error is cleared.
                If IsNumeric(Me.txt_Historico.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                    Application.DoEvents()

                    Dim ADODB_COMANDO As New Recordset
                    Dim Cnt_SQL As String

                    With ADODB_COMANDO
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Cnt_SQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " + Me.txt_Historico.Text + " AND X_ATIVO = 1"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, ADODB_COMANDO, Cnt_SQL)
                        Cnt_SQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            Me.lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                        End If

                        .Close()
                        ADODB_COMANDO = Nothing
                    End With

                Else
                    ' A non-numeric text opens the standard search form for histories, with
                    ' frm_Nome given the "_Historicos" suffix. If the field is still not numeric
                    ' after the search returns, the field and label are cleared without an error
                    ' mark.
                    If Me.txt_Historico.Text <> "" Then
                        Variaveis.frm_Nome = Me.Name + "_Historicos"
                        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

                        If Not IsNumeric(Me.txt_Historico.Text) Then
                            Me.txt_Historico.Text = ""
                            Me.lbl_Historico.Text = ""
                            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                        End If

                    Else
                        Me.lbl_Historico.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If

        Catch Erro As Exception
            Call Trata_Erros(Erro.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

#End Region
End Class
