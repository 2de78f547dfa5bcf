' Binds several accounting-code text boxes on the branch form to database lookups, search screens
' and register screens. Each Validating handler checks a typed code against
' TBL_CONTABIL_PLANO_CONTAS or TBL_CONTABIL_HISTORICO. On a match it copies the description into
' the paired label; on a miss it shows an icon on frm_Principal.ErrorProvider and cancels
' validation, which keeps focus in the box. Search buttons, and the Cd_Campo_Pesq key that reuses
' them, first write a field-specific value to the shared frm_Nome and only then open a search form
' through Centra_Pesquisa. The link labels set frm_Nome, and Codigo_Pesquisado when the code is
' numeric, before opening a register screen.
Imports System.ComponentModel

Partial Public Class frm_Filial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The field is accepted blank because non-numeric text, including an empty box, never reaches
    ''' the query. That text only clears the label and the error icon. For example, "abc" fails
    ''' IsNumeric, so the label becomes empty and e.Cancel stays False.
    ''' </summary>
    Private Sub txt_Conta_CTB_Multa_Pag_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_Multa_Pag.Validating
        Try

            ' Text equal to Variaveis.txt_DescCampo passes validation untouched. No query runs,
            ' and neither the label nor the error icon changes.
            If txt_Conta_CTB_Multa_Pag.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' The typed text is concatenated straight into the WHERE clause below, so only text
            ' that IsNumeric accepts is sent as SQL.
            If IsNumeric(txt_Conta_CTB_Multa_Pag.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Pagto. Multa."
                ' DoEvents lets the status bar repaint with the wait message before the
                ' synchronous query blocks the UI thread.
                Application.DoEvents()

                Dim rst_Conta As New ADODB.Recordset

                With rst_Conta

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side ADO cursor gives a real RecordCount. The zero check below
                    ' depends on this, because a server-side forward-only cursor reports -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim str_SQL As String
                    ' As the account search does, this check adds X_ATIVO = 1, so only active
                    ' accounts are accepted for the fine payment account. For example,
                    ' typing 1234 looks up CD_CONTA = 1234 within the current
                    ' Codigo_Empresa, limited to X_TIPO = 0.
                    str_SQL = "SELECT DS_CONTA " &
                              "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                              "WHERE CD_CONTA = " & txt_Conta_CTB_Multa_Pag.Text & " " &
                                "AND CD_EMPRESA = " & Codigo_Empresa & " " &
                                "AND X_TIPO = 0 " &
                                "AND X_ATIVO = 1"

                    ' Abrir_RecordSet opens rst_Conta with the query and receives this handler's
                    ' name and the form's name along with it.
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta, str_SQL)
                    str_SQL = String.Empty

                    ' A count of zero means that no row matched the code, the current company,
                    ' X_TIPO = 0 and X_ATIVO = 1 together.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Multa_Pag, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Setting e.Cancel means the user cannot leave the box until the code
                        ' resolves, the text becomes non-numeric, or the text matches
                        ' txt_DescCampo.
                        e.Cancel = True

                    Else

                        ' Only the current (first) row's DS_CONTA is shown; any further matching
                        ' rows are ignored.
                        lbl_Conta_CTB_Multa_Pag.Text = .Fields("DS_CONTA").Value
                        ' An empty message removes any icon left by an earlier failed attempt on
                        ' this same box.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Multa_Pag, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' The recordset is closed on both branches. An exception raised before this
                    ' line skips Close and goes straight to the Catch block.
                    .Close()

                End With

                rst_Conta = Nothing

            Else

                ' The status text set for the lookup is not reset anywhere in this handler, on
                ' this branch or after the query.
                lbl_Conta_CTB_Multa_Pag.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Multa_Pag, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            ' Every exception is reported through Trata_Erros with the handler's name. Validation
            ' is cancelled only if e.Cancel was already set before the failure, so otherwise focus
            ' is allowed to leave the box.
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' The "_MultaPag" suffix on frm_Nome is what tells this request apart from the other fields
    ''' that open the same frm_PesqContabil_Plano_Contas form.
    ''' </summary>
    Private Sub btn_Conta_CTC_Multa_Pag_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Multa_Pag.Click
        Try

            frm_Nome = Me.Name & "_MultaPag"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Historico_Multa_Pag_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_Multa_Pag.GotFocus
        Try

            ' The last argument is 0 here, while the other-additions and other-deductions account
            ' boxes below pass 1.
            ComFocus(Me, txt_Historico_Multa_Pag, "Código do Histórico de Recebimentos de Multa.", 0)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Historico_Multa_Pag_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_Multa_Pag.LostFocus
        Try

            SemFocus(Me, txt_Historico_Multa_Pag, 1)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Historico_Multa_Pag_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Multa_Pag.KeyDown
        Try

            ' Pressing the Cd_Campo_Pesq key runs the button handler directly and passes the
            ' KeyEventArgs as its EventArgs, so keyboard and mouse open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Historico_Multa_Pag_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Historico_Multa_Pag_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_Multa_Pag.KeyPress

        ' The typed character's code is passed through Numeros and the result converted back to a
        ' char. This handler has no Try block, so a value Convert.ToChar rejects is not routed to
        ' Trata_Erros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' This follows the same flow as the fine payment account check, but it reads DS_HISTORICO from
    ''' TBL_CONTABIL_HISTORICO. Non-numeric text clears the label and passes.
    ''' </summary>
    Private Sub txt_Historico_Multa_Pag_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico_Multa_Pag.Validating
        Try

            If txt_Historico_Multa_Pag.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico_Multa_Pag.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil Pagto. Multa."
                Application.DoEvents()

                Dim rst_Conta As New ADODB.Recordset

                With rst_Conta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim str_SQL As String

                    ' Unlike the account queries, this filter has neither CD_EMPRESA nor X_TIPO,
                    ' so an active history code resolves whatever Codigo_Empresa is set to.
                    str_SQL = "SELECT DS_HISTORICO " &
                                "FROM DBO.TBL_CONTABIL_HISTORICO " &
                               "WHERE CD_HISTORICO = " & txt_Historico_Multa_Pag.Text & " " &
                                 "AND X_ATIVO = 1"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta, str_SQL)
                    str_SQL = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Multa_Pag, "Nenhum Histórico com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Historico_Multa_Pag.Text = .Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Multa_Pag, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                rst_Conta = Nothing

            Else

                lbl_Historico_Multa_Pag.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Multa_Pag, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Historico_Multa_Pag_Click(sender As Object, e As EventArgs) Handles btn_Historico_Multa_Pag.Click
        Try

            ' This search uses the generic frm_PesqPadrao with "frm_Contabil_Historicos" as its
            ' second argument, rather than the dedicated account search form.
            frm_Nome = Me.Name & "_Multa_Pagamento_Historicos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub lkb_Entidade_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Entidade.LinkClicked

        ' The "CHAMOU_CADASTRO" marker and frm_Chamou are set before Get_Tela_Padrao(0) runs. A
        ' non-numeric entity box leaves Codigo_Pesquisado holding whatever it held before.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        ' No Try block surrounds this handler, so an exception from Get_Tela_Padrao is not passed
        ' to Trata_Erros.
        If IsNumeric(txt_Entidade.Text) = True Then Codigo_Pesquisado = txt_Entidade.Text
        Get_Tela_Padrao(0)

    End Sub

    Private Sub lkb_Empresa_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Empresa.LinkClicked

        ' Unlike the entity link, this handler does not set frm_Chamou. It opens frm_Empresa as an
        ' MDI child of frm_Principal through CentraMDIFilho.
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Empresa.Text) = True Then Codigo_Pesquisado = txt_Empresa.Text
        CentraMDIFilho(frm_Principal, frm_Empresa, 0)

    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CR_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CR.GotFocus

        ' The four other-additions and other-deductions account boxes pass 1 as ComFocus's last
        ' argument. Their focus handlers have no Try block.
        ComFocus(Me, txt_Conta_Contabil_OutrosAcrescimos_CR, "Código da Conta Contábil.", 1)

    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CR_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CR.LostFocus

        SemFocus(Me, txt_Conta_Contabil_OutrosAcrescimos_CR, 1)

    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CR_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CR.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_OutrosAcrescimos_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CR.KeyPress

        ' Keystrokes are filtered by Letras rather than Numeros, so this box can hold non-numeric
        ' text. Such text leads to the search branch of the Validating handler below.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    ''' <summary>
    ''' Numeric text is looked up exactly as in the fine payment account check. Non-empty,
    ''' non-numeric text opens the account search instead. Empty text matches neither branch, so the
    ''' label keeps whatever description it last showed. For example, typing "caixa" opens the
    ''' search, and if the box is still non-numeric afterwards, the box, its label and its error
    ''' icon are all cleared.
    ''' </summary>
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CR_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CR.Validating
        Try

            If txt_Conta_Contabil_OutrosAcrescimos_CR.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Contabil_OutrosAcrescimos_CR.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Dim rst_Conta As New ADODB.Recordset

                With rst_Conta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim str_SQL As String

                    ' This is the same filter as the fine payment account lookup, written with
                    ' parentheses: code, current company, X_TIPO = 0 and X_ATIVO = 1.
                    str_SQL = "SELECT DS_CONTA " &
                               "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                              "WHERE (CD_CONTA = " & txt_Conta_Contabil_OutrosAcrescimos_CR.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta, str_SQL)
                    str_SQL = String.Empty

                    ' Only this zero-match case cancels validation. Both the search branch and the
                    ' empty-text case let focus move on.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos_CR, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Conta_CTB_OutrosAcrescimos_CR.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos_CR, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                rst_Conta = Nothing

            ElseIf txt_Conta_Contabil_OutrosAcrescimos_CR.Text <> "" Then


                ' Here frm_Nome is the bare form name, unlike the "_OutrosAcrescimos_CR" suffix
                ' used by this box's button, so the search is tagged differently depending on how
                ' it was opened.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                ' The text is checked again after Centra_Pesquisa returns. If the box now holds a
                ' numeric code, that code is kept, but this path does not query its description
                ' for the label.
                If IsNumeric(txt_Conta_Contabil_OutrosAcrescimos_CR.Text) = False Then

                    txt_Conta_Contabil_OutrosAcrescimos_CR.Text = ""
                    lbl_Conta_CTB_OutrosAcrescimos_CR.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos_CR, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Conta_Contabil_OutrosAcrescimos_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil_OutrosAcrescimos_CR.Click
        Try

            ' The suffix set here identifies the receivable other-additions box to the shared
            ' account search form.
            frm_Nome = Me.Name & "_OutrosAcrescimos_CR"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Conta_Contabil_OutrasDeducoes_CR_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CR.GotFocus

        ComFocus(Me, txt_Conta_Contabil_OutrasDeducoes_CR, "Código da Conta Contábil.", 1)

    End Sub

    Private Sub txt_Conta_Contabil_OutrasDeducoes_CR_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CR.LostFocus

        SemFocus(Me, txt_Conta_Contabil_OutrasDeducoes_CR, 1)

    End Sub

    Private Sub txt_Conta_Contabil_OutrasDeducoes_CR_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CR.KeyDown
        Try

            ' The search key reuses the button handler, so keyboard and mouse both set the same
            ' "_OutrasDeducoes_CR" tag on frm_Nome.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_OutrasDeducoes_CR_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Conta_Contabil_OutrasDeducoes_CR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CR.KeyPress

        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    ''' <summary>
    ''' This handler behaves the same way as the other-additions receivable check, but it fills
    ''' lbl_Conta_CTB_OutrasDeducoes_CR. Empty text leaves that label unchanged.
    ''' </summary>
    Private Sub txt_Conta_Contabil_OutrasDeducoes_CR_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CR.Validating
        Try

            If txt_Conta_Contabil_OutrasDeducoes_CR.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Contabil_OutrasDeducoes_CR.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Dim rst_Conta As New ADODB.Recordset

                With rst_Conta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim str_SQL As String

                    str_SQL = "SELECT DS_CONTA " &
                               "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                              "WHERE (CD_CONTA = " & txt_Conta_Contabil_OutrasDeducoes_CR.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta, str_SQL)
                    str_SQL = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes_CR, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Conta_CTB_OutrasDeducoes_CR.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes_CR, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                rst_Conta = Nothing

            ElseIf txt_Conta_Contabil_OutrasDeducoes_CR.Text <> "" Then


                ' The bare form name is used again, unlike the "_OutrasDeducoes_CR" suffix used by
                ' the button handler further down.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                ' A numeric code placed by the search survives this check, but without a
                ' description lookup. Anything else empties the box and the label and clears the
                ' error icon.
                If IsNumeric(txt_Conta_Contabil_OutrasDeducoes_CR.Text) = False Then

                    txt_Conta_Contabil_OutrasDeducoes_CR.Text = ""
                    lbl_Conta_CTB_OutrasDeducoes_CR.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrasDeducoes_CR, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Conta_Contabil_OutrasDeducoes_CR_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil_OutrasDeducoes_CR.Click
        Try

            ' Each of the four boxes opens the same frm_PesqContabil_Plano_Contas form and is told
            ' apart only by this frm_Nome suffix.
            frm_Nome = Me.Name & "_OutrasDeducoes_CR"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CP_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CP.GotFocus

        ComFocus(Me, txt_Conta_Contabil_OutrosAcrescimos_CP, "Código da Conta Contábil.", 1)

    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CP_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CP.LostFocus

        SemFocus(Me, txt_Conta_Contabil_OutrosAcrescimos_CP, 1)

    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CP_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CP.KeyDown
        Try

            ' The payable other-additions box follows the same key-to-button pattern, through
            ' btn_Conta_Contabil_OutrosAcrescimos_CP_Click.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_OutrosAcrescimos_CP_Click(sender, e)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CP.KeyPress

        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    ''' <summary>
    ''' This is the payable counterpart of the receivable check above. Numeric text is looked up for
    ''' the current company, non-empty non-numeric text opens the search, and empty text is skipped
    ''' entirely.
    ''' </summary>
    Private Sub txt_Conta_Contabil_OutrosAcrescimos_CP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Contabil_OutrosAcrescimos_CP.Validating
        Try

            If txt_Conta_Contabil_OutrosAcrescimos_CP.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Contabil_OutrosAcrescimos_CP.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Dim rst_Conta As New ADODB.Recordset

                With rst_Conta

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim str_SQL As String

                    str_SQL = "SELECT DS_CONTA " &
                               "FROM DBO.TBL_CONTABIL_PLANO_CONTAS " &
                              "WHERE (CD_CONTA = " & txt_Conta_Contabil_OutrosAcrescimos_CP.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (X_TIPO = 0) AND (X_ATIVO = 1)"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta, str_SQL)
                    str_SQL = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos_CP, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Conta_CTB_OutrosAcrescimos_CP.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos_CP, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                ' The recordset reference is released only after Close on both lookup branches.
                ' The search branch never creates a recordset.
                rst_Conta = Nothing

            ElseIf txt_Conta_Contabil_OutrosAcrescimos_CP.Text <> "" Then


                ' As in the receivable boxes, frm_Nome loses its field suffix when the search is
                ' opened from validation.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

                If IsNumeric(txt_Conta_Contabil_OutrosAcrescimos_CP.Text) = False Then

                    txt_Conta_Contabil_OutrosAcrescimos_CP.Text = ""
                    lbl_Conta_CTB_OutrosAcrescimos_CP.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_OutrosAcrescimos_CP, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub btn_Conta_Contabil_OutrosAcrescimos_CP_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil_OutrosAcrescimos_CP.Click
        Try

            ' The "_OutrosAcrescimos_CP" suffix distinguishes this payable box from its receivable
            ' twin, which uses "_OutrosAcrescimos_CR".
            frm_Nome = Me.Name & "_OutrosAcrescimos_CP"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    Private Sub txt_Conta_Contabil_OutrasDeducoes_CP_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CP.GotFocus

        ' The help text is the same generic account message as in the other three boxes, passed
        ' with 1 as the last argument.
        ComFocus(Me, txt_Conta_Contabil_OutrasDeducoes_CP, "Código da Conta Contábil.", 1)

    End Sub

    Private Sub txt_Conta_Contabil_OutrasDeducoes_CP_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_OutrasDeducoes_CP.LostFocus

        ' SemFocus receives the same 1 that this box's GotFocus handler passes to ComFocus.
        SemFocus(Me, txt_Conta_Contabil_OutrasDeducoes_CP, 1)

    End Sub

End Class
