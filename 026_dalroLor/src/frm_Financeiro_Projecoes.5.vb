' Event handlers for the financial projection form: they check and look up its fields, save the
' record when needed and open related child forms. Code lookups for payment method, salesperson
' and entry code build SQL text, run it with Abrir_RecordSet on the shared CnBanco connection,
' then fill a description label or flag the field through frm_Principal.ErrorProvider. Global
' variables such as Codigo_Pesquisado, frm_Nome and frm_Chamou are set before Localizar or a
' search or detail form is called. Opening parcel detail first makes sure the record has a code in
' lbl_Cod, saving it with Gravar(0) if needed.
Imports System.ComponentModel
Imports ADODB
Partial Public Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    Private Sub txt_VlTitulo_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlTitulo.Validating
        Try
            ' Text is compared with a number, so VB converts it first; text that cannot convert
            ' raises an exception, which goes to the Catch, and Formata_Campos is then skipped.
            ' For a value of zero or less the error icon is left as it is.
            If txt_VlTitulo.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()
        Catch ex As Exception
            ' Every handler here reports errors the same way: the exception message plus the
            ' current method name from reflection, passed to Trata_Erros with this form's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTitulo_TextChanged(sender As Object, e As EventArgs) Handles txt_VlTitulo.TextChanged
        ' TextChanged also fires when code sets the text, so loading a record can raise this flag
        ' as well as typing.
        X_Alterou_Valores = True
    End Sub
    Private Sub btn_Detalhamento_Parcelas_Click(sender As System.Object, e As System.EventArgs) Handles btn_Detalhamento_Parcelas.Click
        Try

            ' A non-numeric lbl_Cod means the record has no code yet. Gravar(0) is tried, and if
            ' the label is still not numeric afterwards the handler stops, so parcel detail never
            ' opens for an unsaved record.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                ' CBool(1) is True, so only users with the X_ALTERAR permission are offered a
                ' save. The prompt only appears while btn_Editar is disabled.
                If TbPermissoes.Fields("X_ALTERAR").Value = CBool(1) Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            ' After the parcel form is shown, the record is reloaded from lbl_Cod through
            ' Codigo_Pesquisado and Localizar, so the main form shows whatever the detail form
            ' changed.
            Call Centra_Detalhamento(frm_Financeiro_Projecoes_Parcelas, 0)

            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key press keeps Enter from reaching the observations box, so it
                ' does not insert a new line there and only triggers the save-and-advance steps
                ' below.
                e.SuppressKeyPress = True
                ' Same save logic as btn_Detalhamento_Parcelas_Click, except the Yes/No prompt
                ' defaults to No (DefaultButton2).
                If Not IsNumeric(lbl_Cod.Text) Then
                    Call Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = CBool(1) Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
                ' Sends a Tab keystroke to move focus on to the next control.
                If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then SendKeys.Send("{TAB }")
                ' The parcel prompt is offered only while btn_Salvar is disabled. The detail
                ' handler is then called directly, with the KeyEventArgs passed in as its
                ' EventArgs.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar as Parcelas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call btn_Detalhamento_Parcelas_Click(Me, e)
                    End If
                End If
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_Referente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, txt_Referente, "Informações de Referência do Lançamento.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, txt_Referente, 1)
    End Sub
    Private Sub btn_Importar_Doc_Click(sender As System.Object, e As System.EventArgs) Handles btn_Importar_Doc.Click
        ' The import form opens only for a record whose code in lbl_Cod is numeric. frm_Chamou is
        ' set to this form's name just before the import form is shown.
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

        frm_Chamou = Me.Name
        Call Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' The key configured in Cd_Campo_Pesq opens the payment-method search, just as
            ' clicking its button does.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_FrPagto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Each typed character is passed through Numeros by its character code, and the result
        ' replaces the character the control receives. The same filter is used on the date,
        ' salesperson and code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' An empty payment method is flagged as required and its description cleared. e.Cancel
            ' is not set, so focus may still leave the field.
            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If
            ' Text equal to txt_DescCampo skips validation entirely.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim RsCodigo As New ADODB.Recordset
                RsCodigo.ActiveConnection = CnBanco
                ' A client-side cursor is used because ADO gives a real RecordCount with it, while
                ' server-side forward-only cursors report -1. The found/not-found test below
                ' relies on that count.
                RsCodigo.CursorLocation = CursorLocationEnum.adUseClient
                Dim cmdText As String
                ' With validarFiliaisCarteiraPagamento set, the SQL comes from
                ' ValidarFiliaisFormaPagamento with the code as an Integer. Otherwise the query
                ' accepts only payment methods with X_ATIVO = 1.
                If validarFiliaisCarteiraPagamento Then
                    cmdText = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                Else
                    cmdText = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsCodigo, cmdText)
                cmdText = String.Empty
                ' An unknown code sets e.Cancel, so focus stays in the field until a valid code is
                ' entered or the field is emptied.
                If RsCodigo.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = RsCodigo.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
                RsCodigo.Close()
                RsCodigo = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' frm_Nome carries this form's name plus the field suffix, set before the shared
            ' search form opens.
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_DtInicioContrato_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtInicioContrato.GotFocus
        Call ComFocus(Me, txt_DtInicioContrato, "Data de Início do Contrato.", 0)
    End Sub

    Private Sub txt_DtInicioContrato_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtInicioContrato.LostFocus
        Call SemFocus(Me, txt_DtInicioContrato, 1)
    End Sub

    Private Sub txt_DtInicioContrato_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicioContrato.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtInicioContrato_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicioContrato.Validating
        Try
            ' A blank contract start date is accepted. Otherwise Format_Data decides, and a False
            ' result keeps focus in the field.
            If Trim(txt_DtInicioContrato.Text) <> "" Then
                If Not Format_Data(txt_DtInicioContrato, txt_DtInicioContrato.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_DtReajusteContrato_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_DtReajusteContrato.GotFocus
        Call ComFocus(Me, txt_DtReajusteContrato, "Data de Reajuste do Contrato.", 0)
    End Sub
    Private Sub txt_DtReajusteContrato_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtReajusteContrato.LostFocus
        Call SemFocus(Me, txt_DtReajusteContrato, 1)
    End Sub
    Private Sub txt_DtReajusteContrato_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtReajusteContrato.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtReajusteContrato_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtReajusteContrato.Validating
        Try
            ' Same rule as the start date: blank is allowed, and a False from Format_Data cancels.
            If Trim(txt_DtReajusteContrato.Text) <> "" Then
                If Not Format_Data(txt_DtReajusteContrato, txt_DtReajusteContrato.Text) Then
                    e.Cancel = True
                End If
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Vendedor_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub
            ' Unlike payment method, the salesperson is optional. Empty or non-numeric text just
            ' clears the label and passes an empty error message, as the success branches do.
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                System.Windows.Forms.Application.DoEvents()
                Dim TbFiliais As New ADODB.Recordset
                Dim cmdText As String
                With TbFiliais
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only entities with X_VENDEDOR = 1 match, and the clause from
                    ' Get_Filtro_Entidade_Filial(Me) is appended to the WHERE.
                    cmdText = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFiliais, cmdText)
                    cmdText = String.Empty
                    ' RecordCount is reliable because of the client-side cursor set above. Zero
                    ' rows keeps focus through e.Cancel.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbFiliais = Nothing
            Else
                lbl_Vendedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The suffix "_Vendedor" in frm_Nome is set before frm_PesqEntidades opens with
            ' "frm_Vendedor".
            frm_Nome = Me.Name & "_Vendedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            Dim Filtro As String = ""
            ' Only numeric text starts a lookup. Empty or other text just resets the status bar.
            If IsNumeric(txt_Codigo.Text) Then
                Dim RsCodigo As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With RsCodigo
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Dim cmdText As String
                    ' The period filter is built from the main form's status text: characters 1 to
                    ' 10 and the text from position 14 (up to 24 characters) must both parse as
                    ' dates. For "dd/mm/yyyy - dd/mm/yyyy" the three-character separator sits at
                    ' positions 11 to 13. If either part fails to parse, no period filter is
                    ' added.
                    If IsDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)) And IsDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)) Then
                        ' Both dates are written as yyyy-MM-dd and converted with SQL Server style
                        ' 102, so the DT_LANCAMENTO range does not depend on the client's date
                        ' format.
                        Filtro = " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 1, 10)), "yyyy-MM-dd") & "', 102)" & " AND " & "CONVERT(DATETIME, '" & Format(CDate(Mid(frm_Principal.st_Periodo.Text, 14, 24)), "yyyy-MM-dd") & "', 102))"
                    End If
                    cmdText = "SELECT CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_PROJECOES WHERE (CD_LANCAMENTO = " & txt_Codigo.Text & ")" & Filtro & ""
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsCodigo, cmdText)
                    cmdText = String.Empty
                    ' A match loads the entry through Codigo_Pesquisado and Localizar. A miss
                    ' warns that the code is only used for searching, clears the field and starts
                    ' a new record with Novo(0).
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_LANCAMENTO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then
                            Call txt_Codigo.Focus()
                        End If
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                RsCodigo = Nothing
            End If
            ' Reached after a lookup or non-numeric text, but not on the early exit above or when
            ' an exception is caught.
            frm_Principal.st_Status.Text = "Pronto."
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only when txt_Codigo holds a numeric code. frm_Nome is set to
        ' this form's name before the search form is shown.
        If Not IsNumeric(txt_Codigo.Text) Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
    Private Sub btn_Gerar_Contas_APagar_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Contas_APagar.Click
        Try

            ' After the payables are generated, the record is reloaded from txt_Codigo, not
            ' lbl_Cod as the parcel handler uses, so the form shows the updated data.
            Call Gera_Contas_APagar()

            Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
End Class
