' Validates the filter boxes of a search form for settling titles, where most criteria come as
' initial/final pairs: dates, issue dates, settlement dates, values and document numbers. The
' Validating handlers keep each pair in step. Filling one side copies its text into the partner,
' and for values and document numbers this overwrites a final that is already filled. The final
' side's handler compares the pair and shows or clears a message on frm_Principal.ErrorProvider
' through Provider_Erro. The current-account box looks up a numeric code through an ADODB
' recordset, choosing one of four queries from the user, access-control and group settings, and
' opens a search form for other text.
Imports System.ComponentModel
Imports ADODB
Imports dalroLor.Procedures
Imports dalroLor.Funcoes

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form


#Region "Validações"

    ''' <summary>
    ''' Checks the final date of the plain date range. A filled box goes through Format_Data, and an
    ''' empty initial date is filled from it. The two are then compared as dates.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try

            If Trim(txt_DtFinal.Text) <> "" Then
                ' A False result from Format_Data sets e.Cancel, which keeps focus in the box. The
                ' exit skips the order check, so CDate is not reached with text that Format_Data
                ' rejected.
                If Not Format_Data(txt_DtFinal, txt_DtFinal.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' Copying the final date into an empty initial makes both equal, so the comparison
                ' below takes the Else branch and clears both icons. For example, a final date D
                ' with a blank initial gives the range D to D and no message.
                If Trim(txt_DtInicial.Text) = "" Then txt_DtInicial.Text = txt_DtFinal.Text

                ' CDate parses both texts with the current culture. Only a final strictly earlier
                ' than the initial is an error, and equal dates pass. The message goes on the
                ' final box only, and the initial box's icon is left as it was.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)

                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else
                ' Reached when the final box is blank or only spaces. IsDate is False for such
                ' text, so the box takes the initial date's text, which may itself be empty. No
                ' icon is cleared on this path.
                If Not IsDate(txt_DtFinal.Text) Then txt_DtFinal.Text = txt_DtInicial.Text

            End If

        Catch ex As Exception
            ' The exception message is joined with the running method's name, read through
            ' reflection, and passed with the form's Name to Trata_Erros. The exception is not
            ' rethrown.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Emissões Inicial e Final validações"
    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)

    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Inicial, 1)

    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        ' The typed character is turned into its code and passed through Numeros, and the code
        ' that comes back replaces e.KeyChar. This lets Numeros decide what the date boxes accept.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Validates the initial issue date. A filled value goes through Format_Data. An empty final
    ''' issue date then takes the same text, while a filled one is checked by calling the final-side
    ''' handler directly. A blank initial empties the final box too.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then

                If Not Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If Trim(txt_DtEmissao_Final.Text) = "" Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                Else
                    ' The same CancelEventArgs is passed on, so a Format_Data failure in the final
                    ' box cancels this box's validation as well. The Exit Sub leaves the icons to
                    ' that handler instead of clearing them below. For example, an initial later
                    ' than the final puts the message on the final box while focus moves on.
                    txt_DtEmissao_Final_Validating(Me, e)
                    Exit Sub
                End If


            Else
                txt_DtEmissao_Final.Text = ""

            End If

            ' Reached after a filled initial was copied into an empty final, or after both were
            ' emptied. In either case the two boxes cannot disagree, so both icons are cleared.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)

    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Final, 1)

    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Runs on its own Validating event and also when called from the initial-side handler. In the
    ''' second case Format_Data is applied again to the final box's current text before the
    ''' comparison.
    ''' </summary>
    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                If Not Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If Trim(txt_DtEmissao_Inicial.Text) = "" Then txt_DtEmissao_Inicial.Text = txt_DtEmissao_Final.Text

                ' Equal dates are accepted. Only a final issue date earlier than the initial one
                ' puts the message on the final box.
                If CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)

                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else
                ' A blank final issue date takes the initial's text, which is empty when the
                ' initial was cleared as well.
                If Not IsDate(txt_DtEmissao_Final.Text) Then txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Baixas Inicial e Final validações"
    Private Sub txt_DtBaixa_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtBaixa_Inicial.GotFocus
        Call ComFocus(Me, txt_DtBaixa_Inicial, "Data de Baixa Inicial.", 0)

    End Sub

    Private Sub txt_DtBaixa_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtBaixa_Inicial.LostFocus
        Call SemFocus(Me, txt_DtBaixa_Inicial, 1)

    End Sub

    Private Sub txt_DtBaixa_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBaixa_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Works like the issue-date initial handler, but for settlement dates. It formats the text and
    ''' copies it into an empty final, or defers to txt_DtBaixa_Final_Validating when the final is
    ''' filled. A blank initial empties the final.
    ''' </summary>
    Private Sub txt_DtBaixa_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtBaixa_Inicial.Validating
        Try
            If Trim(txt_DtBaixa_Inicial.Text) <> "" Then

                If Not Format_Data(txt_DtBaixa_Inicial, txt_DtBaixa_Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If Trim(txt_DtBaixa_Final.Text) = "" Then
                    txt_DtBaixa_Final.Text = txt_DtBaixa_Inicial.Text
                Else
                    ' Passing e on means a formatting failure in the final settlement date cancels
                    ' this validation too. Exiting here keeps the icons set by the final-side
                    ' handler.
                    txt_DtBaixa_Final_Validating(Me, e)
                    Exit Sub
                End If


            Else
                txt_DtBaixa_Final.Text = ""

            End If

            Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_DtBaixa_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtBaixa_Final.GotFocus
        Call ComFocus(Me, txt_DtBaixa_Final, "Data de Baixa Final.", 0)

    End Sub

    Private Sub txt_DtBaixa_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtBaixa_Final.LostFocus
        Call SemFocus(Me, txt_DtBaixa_Final, 1)

    End Sub

    Private Sub txt_DtBaixa_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtBaixa_Final.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtBaixa_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtBaixa_Final.Validating
        Try
            If Trim(txt_DtBaixa_Final.Text) <> "" Then
                If Not Format_Data(txt_DtBaixa_Final, txt_DtBaixa_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                If Trim(txt_DtBaixa_Inicial.Text) = "" Then txt_DtBaixa_Inicial.Text = txt_DtBaixa_Final.Text

                ' The comparison runs only after Format_Data returned True for the final box.
                ' Equal settlement dates clear both icons.
                If CDate(txt_DtBaixa_Final.Text) < CDate(txt_DtBaixa_Inicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa_Final, "A Data de Baixa Final deve ser Maior que a Data de Baixa Inicial.", ErrorIconAlignment.MiddleLeft)

                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa_Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtBaixa_Final, "", ErrorIconAlignment.MiddleLeft)

                End If

            Else
                If Not IsDate(txt_DtBaixa_Final.Text) Then txt_DtBaixa_Final.Text = txt_DtBaixa_Inicial.Text

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub


#End Region

#Region "Valores Inicial e Final validações"

    Private Sub txt_VlInicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)

    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, txt_VlInicial, 1)

    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD receives the key code plus the current text of the focused control, which
        ' during KeyPress is this box. Its returned code replaces the key, and txt_VlFinal uses
        ' the same call.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    ''' <summary>
    ''' The initial value is copied over the final value even if one was already typed, so leaving
    ''' this box makes the range a single value until the final is edited. Formata_Campos then runs
    ''' on the matching pair, and both icons are cleared without a comparison.
    ''' </summary>
    Private Sub txt_VlInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()

            Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)

    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Call SemFocus(Me, txt_VlFinal, 1)

    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            Call Formata_Campos()

            ' CDbl parses both boxes after Formata_Campos has run, and only a final strictly below
            ' the initial is flagged. For example, 50 against 100 puts the message on the final
            ' box, while 100 against 100 clears both icons. The box does not hold focus for this
            ' error.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)

            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Documentos Inicial e Final validações"

    Private Sub txt_NrDocumento_Inicial_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)

    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' Document numbers are filtered through NumerosP rather than Numeros or NumerosD.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)

    End Sub

    Private Sub txt_NrDocumento_Inicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try
            ' The initial document number overwrites the final one each time this box validates,
            ' and both icons are cleared. No order check is made between document numbers.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)

    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)

    End Sub

    Private Sub txt_NrDocumento_Final_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Final.Validating
        Try
            ' Only a blank final is filled from the initial. A filled final is kept as typed, with
            ' no comparison against the initial.
            If Trim(txt_NrDocumento_Final.Text) = "" Then
                txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Contas Correntes Inicial e Final"

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)

    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            ' The key stored in Variaveis.Cd_Campo_Pesq opens the account search by calling
            ' btn_Conta_Corrente_Click with this box as sender and the KeyEventArgs as event data.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' Letras receives the typed character with True as its second argument, and the character
        ' it returns replaces the typed one.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

    ''' <summary>
    ''' Resolves the typed current-account code. A numeric code is looked up and its description
    ''' shown in lbl_Conta_Corrente. Other non-empty text opens the account search form, and an
    ''' empty box clears the label and icon. Only the not-found case cancels validation.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            ' When the box holds the same text as txt_DescCampo, the handler returns without a
            ' lookup and leaves the label and icons unchanged.
            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Corrente.Text) Then
                ' The status text is set first, and Application.DoEvents lets the form repaint it
                ' before the synchronous query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()

                Dim dbRecordSet As New ADODB.Recordset
                Dim sSql As String

                With dbRecordSet
                    ' The client-side cursor makes ADO fetch the rows locally, so RecordCount
                    ' below gives a real count instead of -1.
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A Codigo_Usuario of 0 skips the access tables and uses the strict query in
                    ' the Else branch. Any other value goes through the access-control setting
                    ' below.
                    If Codigo_Usuario <> 0 Then
                        ' With the setting at 0 no per-user or per-group list applies. Any active
                        ' account of the company matches if it belongs to Codigo_Filial or has
                        ' X_EXIBIR_TODAS_FILIAIS = 1.
                        If Usa_Controle_Conta_Corrente = 0 Then
                            ' SQL AND binds tighter than OR, so the branch test and its OR are
                            ' grouped apart from the company test. The two access-table queries
                            ' below keep the company test outside the OR in the same way.
                            sSql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " +
                                   "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " +
                                   "WHERE (X_ATIVO = 1) AND " +
                                   "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " +
                                   "(CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND " +
                                   "(CD_EMPRESA = " & Codigo_Empresa & ")"

                        Else
                            ' A numeric Cod_Grupo_Usuario restricts the code to accounts listed
                            ' for that group. The inner join drops accounts with no row for the
                            ' group, so an unlisted code returns no rows and is reported as not
                            ' found.
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                sSql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " +
                                       "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " +
                                       "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE " +
                                       "ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " +
                                       "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND " +
                                       "(dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " +
                                       "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " +
                                       "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND " +
                                       "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "

                            Else
                                ' Without a numeric group code the list is per user. The join on
                                ' CD_CODUSUARIO keeps only accounts granted to Codigo_Usuario,
                                ' with the same active, branch and company tests.
                                sSql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA " +
                                       "FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " +
                                       "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE " +
                                       "ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " +
                                       "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND " +
                                       "(dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " +
                                       "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND " +
                                       "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND " +
                                       "(dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                            End If
                        End If

                    Else
                        ' Here the account must belong to Codigo_Filial itself, and
                        ' X_EXIBIR_TODAS_FILIAIS is not consulted. An account flagged for all
                        ' branches but tied to another branch is therefore not found.
                        sSql = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA " +
                               "FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE " +
                               "WHERE (X_ATIVO = 1) AND " +
                               "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND " +
                               "(CD_FILIAL = " & Codigo_Filial & ") AND " +
                               "(CD_EMPRESA = " & Codigo_Empresa & ")"

                    End If

                    ' Abrir_RecordSet receives the method and form names, a 0, the recordset and
                    ' the SQL text. The string is emptied right after, as it is not used again.
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, dbRecordSet, sSql)
                    sSql = String.Empty

                    ' No row means the code is unknown or not allowed under the rule chosen above.
                    ' The message goes on the box, and e.Cancel keeps focus there until the code
                    ' is changed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else
                        ' Only the first row's DS_CONTA_CORRENTE is read here. The other selected
                        ' columns are not used in this handler.
                        lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    ' The recordset is closed and its reference released on both the found and the
                    ' not-found path.
                    .Close()

                    dbRecordSet = Nothing
                End With

            Else
                If txt_Conta_Corrente.Text <> "" Then
                    ' The form's Name is stored in Variaveis.frm_Nome before Centra_Pesquisa opens
                    ' frm_PesqFinanceiro_Conta_Corrente, so the shared variable names this form
                    ' while the search is open.
                    Variaveis.frm_Nome = Name
                    Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)

                    ' If the box still holds non-numeric text after the search returns, the box,
                    ' label and icon are cleared. A numeric value left in the box is kept, and the
                    ' lookup above does not run for it in this call.
                    If IsNumeric(txt_Conta_Corrente.Text) = False Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

                    End If

                Else
                    ' An empty code clears the description and the icon without cancelling, so the
                    ' account filter can stay blank.
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Conta_Corrente_Baixa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Baixa.GotFocus
        ' The settlement account box enters and leaves focus through the same ComFocus and
        ' SemFocus pair, with its own description text.
        Call ComFocus(Me, txt_Conta_Corrente_Baixa, "Código da Conta Corrente para Baixa.", 0)

    End Sub

    Private Sub txt_Conta_Corrente_Baixa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Corrente_Baixa.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente_Baixa, 1)

    End Sub

#End Region

End Class
