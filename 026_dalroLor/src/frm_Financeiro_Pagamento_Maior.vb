''' <summary>
''' Records the surplus when the amount received in frm_Financeiro_Baixa_Titulos_Baixa is greater
''' than the installment value. Load copies the current account from that form, puts received minus
''' installment into txt_Valor, and sets Usa_Controle_Conta_Corrente, which the two current-account
''' Validating handlers read to limit lookups to accounts the user's group or the user may access.
''' On Confirmar, the checked radio button picks one writer: Gerar_Adiantamento inserts an
''' account-to-account transfer, and Gerar_Caixa_Troco inserts an outgoing daily entry. Each writer
''' validates, asks for confirmation, then adds one row through an ADO recordset, and the form
''' closes only when the chosen writer returns True.
''' </summary>
Public Class frm_Financeiro_Pagamento_Maior

    ''' <summary>
    ''' 1 when the access table for the user's group (or for the user, if Cod_Grupo_Usuario is not
    ''' numeric) has at least one row, otherwise 0. Load sets it, and the Saída and Entrada
    ''' Validating handlers read it to decide whether the account lookup joins the access table.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte

    ''' <summary>
    ''' Makes txt_Valor hold a number formatted with two decimals under the current culture. For
    ''' example, "abc" becomes 0 and then "0.00", and 1234.5 becomes "1,234.50" with en-US settings.
    ''' Both writers call this first, so the later "&lt;= 0" check and CDbl always get numeric text.
    ''' </summary>
    Private Sub Formata_Campos()

        'Está Sub-Rotina formata os campos do Formulário pelo Foco.

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the status bar repaint before the work continues on the UI thread.
            Application.DoEvents()

            ' Non-numeric or empty text is replaced with 0 so Format and the callers' numeric
            ' comparisons do not throw.
            If IsNumeric(txt_Valor.Text) = False Then
                txt_Valor.Text = 0
            End If
            txt_Valor.Text = Format(txt_Valor.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Passes every key the form receives to the shared Enter_Tab helper along with the form.
    ''' </summary>
    Private Sub frm_Financeiro_Pagamento_Maior_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Call Enter_Tab(Me, e)

    End Sub

    ''' <summary>
    ''' Fills the form from the calling settlement form and decides whether current-account lookups
    ''' are restricted. It reads controls of frm_Financeiro_Baixa_Titulos_Baixa directly, so that
    ''' form must be loaded with its values in place when this one opens.
    ''' </summary>
    Private Sub frm_Financeiro_Pagamento_Maior_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Carrega_Configuracoes_Formulario(Me)

            ' The Saída account starts as the account already chosen on the settlement form, with
            ' its description label copied as is, without a new lookup.
            txt_Conta_Corrente.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text
            lbl_Conta_Corrente.Text = frm_Financeiro_Baixa_Titulos_Baixa.lbl_Conta_Corrente.Text

            ' The surplus is the received text minus the installment text, converted implicitly by
            ' late binding. For example, received 150 and installment 100 give 50, which
            ' Formata_Campos at the end turns into "50.00". If either text is not numeric, the
            ' conversion throws and the Catch reports it.
            txt_Valor.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_VlRecebido.Text - frm_Financeiro_Baixa_Titulos_Baixa.ed_VlParcela.Text

            ' The Entrada account fields start disabled; only the Adiantamento radio handler
            ' enables them.
            lab_Conta_Corrente_Entrada.Enabled = False
            lbl_Conta_Corrente_Entrada.Enabled = False
            txt_Conta_Corrente_Entrada.Enabled = False
            btn_Conta_Corrente_Entrada.Enabled = False

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()

            ' Group access takes priority: when the user has a numeric group code, only the group
            ' access table is counted; otherwise the per-user table is counted by Codigo_Usuario.
            If IsNumeric(Cod_Grupo_Usuario) = True Then

                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If

            Else

                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If

            End If

            ' Formats the computed surplus for display.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one row into TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS moving txt_Valor from the
    ''' Saída account to the Entrada account, and returns True only after Update succeeds. It
    ''' returns False on a declined confirmation or an exception. On a validation stop it exits
    ''' without assigning the result, so the Boolean default False is returned, and
    ''' cmd_Confirmar_Click keeps the form open.
    ''' </summary>
    Private Function Gerar_Adiantamento() As Boolean

        Dim Ado_Aux As New ADODB.Recordset

        Try

            ' Reformats txt_Valor first so the "<= 0" comparison below converts cleanly from text.
            Call Formata_Campos()

            ' Each failed check records a message on frm_Principal.ErrorProvider and the checks go
            ' on. All problems are gathered before Verifica_ErrorProvider is consulted further
            ' down.
            If IsNumeric(txt_Conta_Corrente_Entrada.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Conta_Corrente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Historico.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The text is compared to 0 through an implicit numeric conversion, so "0.00" is
            ' rejected and "50.00" passes.
            If txt_Valor.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Valor, "O Valor da Transferência deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            ' This check runs before the error-provider check, so two blank codes also count as
            ' equal and show this message rather than the required-field one.
            If txt_Conta_Corrente.Text = txt_Conta_Corrente_Entrada.Text Then
                MsgBox("Erro! A Conta de Saída não pode ser igual a de Entrada.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                txt_Conta_Corrente.Focus()
                Exit Function
            End If

            ' Stops if any control on this form still carries an error message, including ones
            ' left by the Validating handlers, and moves focus to the first such control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Function
            End If

            ' Declining is reported as False, which leaves the form open.
            If MsgBox("Confirma Gerar Adiantamento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then
                Gerar_Adiantamento = False
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            ' Loading_Inicia marks the start of the write, and Loading_Fim is called after the row
            ' is saved.
            Call Loading_Inicia(False)

            Dim ST_SQL As String = ""

            With Ado_Aux
                .ActiveConnection = CnBanco
                ' A client-side cursor is used for AddNew and Update on this recordset.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' The filter on key 0 is only there to open the table with its column layout for
                ' AddNew; the row is inserted by Update, not by this SELECT.
                ST_SQL = "SELECT *  FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE (CD_TRANSFERENCIA = 0)"
                .Open(ST_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ST_SQL = String.Empty

                .AddNew()
                .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                ' Entity, branch, document number, receipt date and cheque come from the
                ' settlement form, so the transfer is tied to the title being settled.
                .Fields("CD_ENTIDADE").Value = frm_Financeiro_Baixa_Titulos_Baixa.ed_Entidade.Text
                .Fields("CD_FILIAL").Value = frm_Financeiro_Baixa_Titulos_Baixa.ed_Filial.Text
                .Fields("CD_CONTA_CORRENTE_SAIDA").Value = txt_Conta_Corrente.Text
                .Fields("CD_CONTA_CORRENTE_ENTRADA").Value = txt_Conta_Corrente_Entrada.Text
                .Fields("CD_HISTORICO").Value = txt_Historico.Text
                ' Fixed operation code 3 for every transfer created here.
                .Fields("CD_OPERACAO").Value = 3
                .Fields("DT_TRANSFERENCIA").Value = frm_Financeiro_Baixa_Titulos_Baixa.txt_DtRecebimento.Text
                .Fields("DS_REFERENTE").Value = "Adiantamento Baixa Contas Receber"
                .Fields("NR_DOCUMENTO").Value = frm_Financeiro_Baixa_Titulos_Baixa.ed_Documento.Text

                ' The cheque number is optional: non-numeric or blank text is stored as NULL.
                If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa.txt_NrCheque.Text) = True Then
                    .Fields("NR_CHEQUE").Value = frm_Financeiro_Baixa_Titulos_Baixa.txt_NrCheque.Text
                Else
                    .Fields("NR_CHEQUE").Value = DBNull.Value
                End If

                ' The settlement observation, when present, is kept and the fixed reference text
                ' is appended after " - ".
                If Trim(frm_Financeiro_Baixa_Titulos_Baixa.txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = frm_Financeiro_Baixa_Titulos_Baixa.txt_OBS.Text & " - Adiantamento Baixa Contas Receber"
                Else
                    .Fields("DS_OBS").Value = "Adiantamento Baixa Contas Receber"
                End If

                ' txt_Valor is already formatted, so CDbl parses the culture-formatted text back
                ' to a Double, for example "1,234.50" to 1234.5 under en-US.
                .Fields("VL_TRANSFERENCIA").Value = CDbl(txt_Valor.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Saves the new row; the message after it reads CD_TRANSFERENCIA from the same
                ' recordset to show the user the code of the saved transfer.
                .Update()

                MsgBox("Foi Gerando um Lançamento de Adiantamento em Transferência entre Contas Correntes!" & vbNewLine & "Código Transferência: " & .Fields("CD_TRANSFERENCIA").Value, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            End With

            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Gerar_Adiantamento = True

        Catch ex As Exception
            ' Any failure during validation or saving is reported through Trata_Erros with the
            ' method name and leads to False.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Gerar_Adiantamento = False
        Finally
            ' If AddNew ran but Update did not finish, the pending row is still in edit mode and
            ' is cancelled before the recordset is closed, so a half-filled row is not kept in the
            ' recordset.
            If Ado_Aux.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Ado_Aux.EditMode <> ADODB.EditModeEnum.adEditNone Then Ado_Aux.CancelUpdate()
            Fechar_Recordset(Ado_Aux)
        End Try

    End Function

    ''' <summary>
    ''' Inserts one outgoing row into TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS for
    ''' txt_Valor on a single current account, with an optional accounting account. It follows the
    ''' same validate, confirm, AddNew and Update steps as Gerar_Adiantamento, and returns True only
    ''' after a successful save.
    ''' </summary>
    Private Function Gerar_Caixa_Troco() As Boolean

        Dim Ado_Aux As New ADODB.Recordset

        Try

            Call Formata_Campos()

            ' Only one current account is involved here, so there is no Entrada check and no
            ' equal-accounts check as in Gerar_Adiantamento.
            If IsNumeric(txt_Conta_Corrente.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Historico.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If txt_Valor.Text <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Valor, "O Valor deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Function
            End If

            If MsgBox("Confirma Gerar Lançamento Caixa / Troco?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbNo Then
                Gerar_Caixa_Troco = False
                Exit Function
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim ST_SQL As String = ""

            With Ado_Aux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' Same pattern as the transfer writer: key 0 only opens the table's columns, and
                ' Update inserts the new row.
                ST_SQL = "SELECT * FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE (CD_LANCAMENTO = 0)"
                .Open(ST_SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ST_SQL = String.Empty

                .AddNew()
                .Fields("CD_USUARIO").Value = Codigo_Usuario
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ENTIDADE").Value = frm_Financeiro_Baixa_Titulos_Baixa.ed_Entidade.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = frm_Financeiro_Baixa_Titulos_Baixa.ed_Filial.Text

                ' The accounting account is optional; when txt_Conta_Contabil is not numeric,
                ' CD_CONTA_SAIDA is stored as NULL.
                If IsNumeric(txt_Conta_Contabil.Text) = True Then
                    .Fields("CD_CONTA_SAIDA").Value = txt_Conta_Contabil.Text
                Else
                    .Fields("CD_CONTA_SAIDA").Value = DBNull.Value
                End If

                .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente.Text
                .Fields("CD_HISTORICO").Value = txt_Historico.Text
                ' The launch date and the accounting date are both the receipt date from the
                ' settlement form.
                .Fields("DT_LANCAMENTO").Value = frm_Financeiro_Baixa_Titulos_Baixa.txt_DtRecebimento.Text
                .Fields("DT_CONTABIL").Value = frm_Financeiro_Baixa_Titulos_Baixa.txt_DtRecebimento.Text
                .Fields("DS_REFERENTE").Value = "Adiantamento Baixa Contas Receber"
                .Fields("NR_DOCUMENTO").Value = frm_Financeiro_Baixa_Titulos_Baixa.ed_Documento.Text

                If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa.txt_NrCheque.Text) = True Then
                    .Fields("NR_CHEQUE").Value = frm_Financeiro_Baixa_Titulos_Baixa.txt_NrCheque.Text
                Else
                    .Fields("NR_CHEQUE").Value = DBNull.Value
                End If

                ' The species text is copied only when it is not blank after trimming; otherwise
                ' NULL is stored.
                If Trim(frm_Financeiro_Baixa_Titulos_Baixa.ed_Especie.Text) <> "" Then
                    .Fields("DS_ESPECIE").Value = frm_Financeiro_Baixa_Titulos_Baixa.ed_Especie.Text
                Else
                    .Fields("DS_ESPECIE").Value = DBNull.Value
                End If

                If Trim(frm_Financeiro_Baixa_Titulos_Baixa.txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = frm_Financeiro_Baixa_Titulos_Baixa.txt_OBS.Text & " - Adiantamento Baixa Contas Receber"
                Else
                    .Fields("DS_OBS").Value = "Adiantamento Baixa Contas Receber"
                End If

                ' The surplus is written as an outgoing amount (VL_SAIDA), parsed from the
                ' formatted text.
                .Fields("VL_SAIDA").Value = CDbl(txt_Valor.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

                ' Reads CD_LANCAMENTO back from the saved row to show the user the new entry code.
                MsgBox("Foi Gerando um Lançamento de Saída em Lançamentos Diários!" & vbNewLine & "Código do Lançamento: " & .Fields("CD_LANCAMENTO").Value, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            End With

            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            Gerar_Caixa_Troco = True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            Gerar_Caixa_Troco = False
        Finally
            ' Discards a pending AddNew left by a failed Update before the recordset is closed.
            If Ado_Aux.State = ADODB.ObjectStateEnum.adStateOpen AndAlso Ado_Aux.EditMode <> ADODB.EditModeEnum.adEditNone Then Ado_Aux.CancelUpdate()
            Fechar_Recordset(Ado_Aux)
        End Try

    End Function

    ''' <summary>
    ''' Runs the writer for the checked option and closes the form only when it returns True. If
    ''' neither radio button is checked, nothing is written and the form still closes.
    ''' </summary>
    Private Sub cmd_Confirmar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Confirmar.Click

        Try

            ' The two checks are independent Ifs, each able to stop the close by exiting when its
            ' writer returns False.
            If rb_Adiantamento.Checked = True Then
                If Gerar_Adiantamento() = False Then Exit Sub
            End If

            If rb_Troco.Checked = True Then
                If Gerar_Caixa_Troco() = False Then Exit Sub
            End If

            Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the global frm_Chamou to "CANCELADO" before closing, so code reading frm_Chamou
    ''' afterwards can tell a cancel from a confirmed close, which leaves it unchanged.
    ''' </summary>
    Private Sub cmd_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Cancelar.Click

        Try

            frm_Chamou = "CANCELADO"
            Me.Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Financeiro_Pagamento_Maior_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    End Sub

    ''' <summary>
    ''' The GotFocus and LostFocus handlers pass the control, a hint text and a numeric option to
    ''' the shared ComFocus and SemFocus helpers.
    ''' </summary>
    Private Sub txt_Conta_Corrente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus

        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 1)

    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus

        Call SemFocus(Me, txt_Conta_Corrente, 1)

    End Sub

    ''' <summary>
    ''' Each typed character is replaced with the result of Numeros for its code, so the helper
    ''' decides which keys reach the box.
    ''' </summary>
    Private Sub txt_Conta_Corrente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same account search as the button.
    ''' </summary>
    Private Sub txt_Conta_Corrente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the Saída current account and fills its description label, or records an error. An
    ''' unknown numeric code sets e.Cancel, which keeps focus in the box. An empty or non-numeric
    ''' code only records an error without cancelling, so focus can leave and the writers'
    ''' error-provider check stops the save instead.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating

        Try

            If txt_Conta_Corrente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "O Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_Corrente.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo is skipped without a lookup, leaving the label and error
            ' state as they were.
            If txt_Conta_Corrente.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_Corrente.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                Dim Ado_Aux As New ADODB.Recordset
                Dim ST_SQL As String = ""

                With Ado_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Codigo_Usuario 0, or no access rows found at Load, gives an unrestricted
                    ' lookup by code, branch and company. Otherwise the access table is joined, so
                    ' a code the user's group or the user cannot access returns no row and is
                    ' reported as not found.
                    If Codigo_Usuario = 0 Then

                        ST_SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else

                        If Usa_Controle_Conta_Corrente = 0 Then

                            ST_SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                        Else

                            'Valida Primeiro pelo Grupo, Segundo pelo Usuário.

                            If IsNumeric(Cod_Grupo_Usuario) = True Then

                                ' Group version: the code must appear in
                                ' TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE for Cod_Grupo_Usuario,
                                ' besides matching branch and company in
                                ' SEL_FINANCEIRO_CONTA_CORRENTE.
                                ST_SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                         "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                         "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                         "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                                         "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                            Else
                                ' User version, used when the group code is not numeric: the code
                                ' must appear in TBL_USUARIOS_ACESSOS_CONTA_CORRENTE for
                                ' Codigo_Usuario.
                                ST_SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " & _
                                         "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                         "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                         "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " & _
                                         "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If
                    End If

                    ' Abrir_RecordSet receives the method and form names along with the recordset
                    ' and SQL; the result is then read through RecordCount on the client cursor.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ado_Aux, ST_SQL)
                    ST_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label shows the description and, when CD_CONTA_CTB is not NULL, also
                        ' " - code: account description". For example, an account linked to ledger
                        ' account 1101 shows "<description> - 1101: <account name>".
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        If Not IsDBNull(.Fields("CD_CONTA_CTB").Value) Then
                            lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & " - " & .Fields("CD_CONTA_CTB").Value
                            lbl_Conta_Corrente.Text = lbl_Conta_Corrente.Text & ": " & .Fields("DS_CONTA").Value
                        End If
                        ' An empty message is passed on a successful lookup, clearing the error
                        ' shown earlier for this box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Ado_Aux = Nothing

                End With

            Else
                lbl_Conta_Corrente.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the global frm_Nome to the form name plus "_Saida" before opening the shared
    ''' current-account search. The suffix is the only difference from the Entrada button, which
    ''' opens the same search form.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente.Click

        frm_Nome = Me.Name & "_Saida"
        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Entrada.GotFocus

        Call ComFocus(Me, txt_Conta_Corrente_Entrada, "Código da Conta Corrente de Entrada.", 1)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Corrente_Entrada.LostFocus

        Call SemFocus(Me, txt_Conta_Corrente_Entrada, 1)

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente_Entrada.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Conta_Corrente_Entrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente_Entrada.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Entrada_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup as the Saída handler, applied to the Entrada account. It returns only the
    ''' description, and in the restricted case it joins TBL_FINANCEIRO_CONTA_CORRENTE rather than
    ''' the SEL_FINANCEIRO_CONTA_CORRENTE view. An empty code records an error but leaves the label
    ''' untouched.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Entrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_Entrada.Validating

        Try

            If txt_Conta_Corrente_Entrada.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "O Código da Conta Corrente de Entrada é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Conta_Corrente_Entrada.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente_Entrada.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente Entrada."
                Application.DoEvents()

                Dim Ado_Aux As New ADODB.Recordset
                Dim ST_SQL As String = ""

                With Ado_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    If Codigo_Usuario = 0 Then

                        ST_SQL = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                    Else

                        If Usa_Controle_Conta_Corrente = 0 Then

                            ST_SQL = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"

                        Else

                            'Valida Primeiro pelo Grupo, Segundo pelo Usuário.

                            If IsNumeric(Cod_Grupo_Usuario) = True Then

                                ST_SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                 "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                 "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                 "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND " & _
                                 "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                            Else

                                ST_SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                 "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                 "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                 "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Entrada.Text & ") AND " & _
                                 "(dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"

                            End If

                        End If
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ado_Aux, ST_SQL)
                    ST_SQL = String.Empty

                    ' An unknown or inaccessible code keeps focus in the Entrada box through
                    ' e.Cancel.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Corrente_Entrada.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Ado_Aux = Nothing

                End With

            Else
                ' A non-numeric code clears the label and records a required-field error without
                ' cancelling the focus change.
                lbl_Conta_Corrente_Entrada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Entrada, "Código da Conta Corrente de Saída é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Opens the same search as the Saída button, but marks frm_Nome with "_Entrada".
    ''' </summary>
    Private Sub btn_Conta_Corrente_Entrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Corrente_Entrada.Click

        frm_Nome = Me.Name & "_Entrada"
        Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

    End Sub

    Private Sub txt_Conta_Contabil_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.GotFocus

        Call ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil de Entrada.", 1)

    End Sub

    Private Sub txt_Conta_Contabil_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil.LostFocus

        Call SemFocus(Me, txt_Conta_Contabil, 1)

    End Sub

    ''' <summary>
    ''' Filters each typed key through Numeros, like the other code fields.
    ''' </summary>
    Private Sub txt_Conta_Contabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Conta_Contabil_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the optional accounting account in TBL_CONTABIL_PLANO_CONTAS for the current
    ''' company, limited to rows with X_TIPO 0 and X_ATIVO 1. Empty or non-numeric text clears both
    ''' the label and any error, because Gerar_Caixa_Troco stores NULL in that case. Only a numeric
    ''' code with no matching row is an error that keeps focus.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil.Validating

        Try

            If txt_Conta_Contabil.Text = "" Then
                lbl_Conta_Contabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Conta_Contabil.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Contabil.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Entrada."
                Application.DoEvents()

                Dim Ado_Aux As New ADODB.Recordset
                Dim ST_SQL As String = ""

                With Ado_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Unlike the current-account lookups, this query does not filter by branch or
                    ' by user access.
                    ST_SQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Contabil.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ado_Aux, ST_SQL)
                    ST_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Ado_Aux = Nothing

                End With

            Else
                lbl_Conta_Contabil.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Sets frm_Nome to the bare form name, with no suffix, before opening the chart-of-accounts
    ''' search.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "frm_Plano_Contas", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Historico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.GotFocus

        Call ComFocus(Me, txt_Historico, "Código do Histórico.", 0)

    End Sub

    Private Sub txt_Historico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico.LostFocus

        Call SemFocus(Me, txt_Historico, 1)

    End Sub

    Private Sub txt_Historico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Historico_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Historico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Looks up an active history code in TBL_CONTABIL_HISTORICO and shows its description. Empty
    ''' text records a required-field error and clears the label. Non-numeric text clears the label
    ''' and any error, leaving the writers' IsNumeric check to reject it on save. A numeric code
    ''' with no active row sets e.Cancel.
    ''' </summary>
    Private Sub txt_Historico_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Historico.Validating

        Try

            If txt_Historico.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "O Código do Histórico é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Historico.Text = ""
                Exit Sub
            End If

            If txt_Historico.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                Dim Ado_Aux As New ADODB.Recordset
                Dim ST_SQL As String = ""

                With Ado_Aux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The history lookup is not filtered by company or branch, only by code and
                    ' X_ATIVO = 1.
                    ST_SQL = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico.Text & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Ado_Aux, ST_SQL)
                    ST_SQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Historico.Text = .Fields("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Ado_Aux = Nothing

                End With

            Else
                lbl_Historico.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub

    ''' <summary>
    ''' Marks frm_Nome with "_Historicos" and opens the generic frm_PesqPadrao search for the
    ''' history form.
    ''' </summary>
    Private Sub btn_Historico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico.Click

        frm_Nome = Me.Name & "_Historicos"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

    End Sub

    Private Sub txt_Valor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Valor.GotFocus

        Call ComFocus(Me, txt_Valor, "Valor de Entrada.", 0)

    End Sub

    Private Sub txt_Valor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Valor.KeyPress

        ' NumerosD gets both the key code and the active control's current text, so the helper can
        ' decide on a key using what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_Valor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Valor.LostFocus

        Call SemFocus(Me, txt_Valor, 1)

    End Sub

    ''' <summary>
    ''' Clears any error on txt_Valor and reformats it. A non-numeric value is therefore not
    ''' reported here but turned into "0.00", which the writers then reject as not greater than
    ''' zero.
    ''' </summary>
    Private Sub txt_Valor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Valor.Validating

        Try

            If txt_Valor.Text = txt_DescCampo Then Exit Sub

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Valor, "", ErrorIconAlignment.MiddleLeft)
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Switches to transfer mode: the first account is labeled as Saída, the Entrada account fields
    ''' are enabled, and the accounting-account fields are disabled. The layout is set without
    ''' reading Checked.
    ''' </summary>
    Private Sub rb_Adiantamento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_Adiantamento.CheckedChanged

        Try

            lab_Conta_Corrente.Text = "Conta Corrente Saída"

            lab_Conta_Corrente_Entrada.Enabled = True
            lbl_Conta_Corrente_Entrada.Enabled = True
            txt_Conta_Corrente_Entrada.Enabled = True
            btn_Conta_Corrente_Entrada.Enabled = True

            lab_Conta_Contabil.Enabled = False
            lbl_Conta_Contabil.Enabled = False
            txt_Conta_Contabil.Enabled = False
            btn_Conta_Contabil.Enabled = False


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Switches to change mode: the first account is the only current account, the Entrada fields
    ''' are disabled, and the accounting-account fields are enabled. The layout is set without
    ''' reading Checked.
    ''' </summary>
    Private Sub rb_Troco_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_Troco.CheckedChanged

        Try

            lab_Conta_Corrente.Text = "Conta Corrente"

            lab_Conta_Corrente_Entrada.Enabled = False
            lbl_Conta_Corrente_Entrada.Enabled = False
            txt_Conta_Corrente_Entrada.Enabled = False
            btn_Conta_Corrente_Entrada.Enabled = False
            ' Clears the Entrada code and label so a value typed in transfer mode does not stay on
            ' screen in change mode.
            txt_Conta_Corrente_Entrada.Text = ""
            lbl_Conta_Corrente_Entrada.Text = ""

            lab_Conta_Contabil.Enabled = True
            lbl_Conta_Contabil.Enabled = True
            txt_Conta_Contabil.Enabled = True
            btn_Conta_Contabil.Enabled = True

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
End Class
