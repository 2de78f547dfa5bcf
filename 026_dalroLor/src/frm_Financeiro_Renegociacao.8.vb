' Handles the filter fields of this financial form: numeric codes for company, branch and entity,
' plus ranges for dates, emission dates, values and document numbers. Each code field's Validating
' handler queries the database through an ADODB recordset on ConexaoBd.CnBanco, shows the
' description in a label and flags a miss through frm_Principal.ErrorProvider, cancelling
' validation so focus stays. Each initial range field copies its value into the matching final
' field, and the final field's handler compares itself against the initial one, so the initial box
' must be filled first. Every handler that can fail reports through Trata_Erros with its own
' method name.
Imports ADODB
Imports Mivorio.Empresarial
Imports Funcoes = dalroLor.Funcoes
Imports Variaveis = dalroLor.Variaveis

Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

#Region "Campo: txt_Empresa"

    ''' <summary>
    ''' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the company search as if the button
    ''' had been clicked; any other key is left alone. The KeyEventArgs is passed on as the click
    ''' handler's EventArgs argument.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            Select Case e.KeyCode

                Case Is = Variaveis.Cd_Campo_Pesq : btn_Empresa_Click(sender, e)

            End Select

        Catch ex As Exception

            ' The error text joins the exception message with the current method's name, taken by
            ' reflection, so this same block works unchanged in every handler of the form.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Finds the typed company code and shows its description in lbl_Empresa. On a miss, e.Cancel
    ''' keeps focus in the box until a known code or non-numeric text is entered.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' When the box holds the value of Variaveis.txt_DescCampo, no lookup runs, and the
            ' label and error mark keep their current state.
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Non-numeric text, an empty box included, skips the query and goes to the Else
            ' branch, which clears the label and error mark rather than rejecting the input.
            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' holds the UI thread.
                Application.DoEvents()

                Dim strSQL As String

                Dim rec As New ADODB.Recordset

                With rec

                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount give the real number of rows tested
                    ' below; forward-only server cursors in ADO can report -1 instead.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is written unquoted into the WHERE clause after passing IsNumeric;
                    ' typing 12 gives "... WHERE CD_EMPRESA = 12".
                    strSQL = "SELECT CD_EMPRESA, DS_EMPRESA" & _
                             " FROM DBO.TBL_EMPRESAS" & _
                             " WHERE CD_EMPRESA = " & txt_Empresa.Text

                    ' Abrir_RecordSet gets the handler name, the form name, the recordset and the
                    ' SQL; from here on the recordset is read as open.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rec, strSQL)

                    ' The SQL text is cleared once the recordset has been opened with it.
                    strSQL = String.Empty

                    ' No rows means the code is unknown: the error icon gets the message and
                    ' validation is cancelled.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        ' Only the first row's description is read.
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

                    End If


                    ' Close and release run on both the found and the not-found paths; an
                    ' exception raised earlier jumps to Catch and skips them.
                    .Close()

                End With

                rec = Nothing

            Else

                ' Clearing the label here keeps a previous company's description from staying
                ' beside non-numeric or empty text.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome is set to this form's name just before Centra_Pesquisa shows
    ''' frm_PesqEmpresa, so that shared value names this form while the search is open.
    ''' </summary>
    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Campo: txt_Filial"

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        ' Code fields pass 1 to ComFocus, while the date, value and document fields pass 0; every
        ' LostFocus handler in this form passes 1 to SemFocus.
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed character is turned into its code, passed through Funcoes.NumerosP, and the
        ' returned code replaces the keystroke, so the filtering rule lives in that helper. Date
        ' fields use Numeros instead, and value fields use NumerosD.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            Select Case e.KeyCode

                ' Same shortcut as the company box: the search key runs the branch button's
                ' handler.
                Case Is = Variaveis.Cd_Campo_Pesq : btn_Filial_Click(sender, e)

            End Select

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Finds the branch with the same pattern as the company lookup. The company filter comes from
    ''' Variaveis.Codigo_Empresa, not from txt_Empresa, so the branch box does not depend on the
    ''' company box's contents.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim strSQL As String

                Dim rec As New ADODB.Recordset

                With rec

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' With branch 3 typed and Variaveis.Codigo_Empresa equal to 1, the clause
                    ' becomes "WHERE CD_FILIAL = 3 AND CD_EMPRESA = 1".
                    strSQL = "SELECT DS_FILIAL" & _
                             " FROM DBO.TBL_EMPRESAS_FILIAIS" & _
                             " WHERE CD_FILIAL = " & txt_Filial.Text & _
                             " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rec, strSQL)

                    strSQL = String.Empty

                    ' A code that exists only under another company also returns no rows here, so
                    ' it is rejected the same way as an unknown code.
                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If


                    .Close()

                End With

                ' The recordset is dropped only after it has been closed in the With block above.
                rec = Nothing

            Else

                ' Non-numeric or empty text clears the branch description and error mark without
                ' cancelling.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sets Variaveis.frm_Nome first, as the company button does, then opens frm_PesqFilial through
    ''' Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' Entity code box: same focus hint pattern as the branch box, with mode 1.
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Entity codes are filtered by the same NumerosP helper as the branch and document number
        ' boxes.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            Select Case e.KeyCode

                ' The search key opens the entity search, which also shows the observation message
                ' when a record is picked.
                Case Is = Variaveis.Cd_Campo_Pesq : btn_Entidade_Click(sender, e)

            End Select

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Finds the entity in SEL_ENTIDADES, shows its name and, when positive, its credit limit, then
    ''' shows the entity's observation message. A miss cancels validation, as the other code lookups
    ''' do.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating

        Try

            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                Dim strSQL As String

                Dim rec As New ADODB.Recordset

                With rec

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' VL_LIMITE is selected together with the description so the label can be
                    ' built from a single query.
                    strSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE" & _
                             " FROM DBO.SEL_ENTIDADES" & _
                             " WHERE CD_ENTIDADE = " & txt_Entidade.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rec, strSQL)

                    strSQL = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value

                        ' A limit of 1500 makes the label read the name, nine spaces, then "Limite
                        ' de Crédito: 1500". A zero or negative limit leaves only the name.
                        If CDbl(.Fields("VL_LIMITE").Value) > 0 Then
                            lbl_Entidade.Text = lbl_Entidade.Text & "         Limite de Crédito: " & .Fields("VL_LIMITE").Value
                        End If

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                        ' The observation message is shown only after a successful match, using
                        ' the code as typed in the box.
                        ExibirMensagemObservacaoEntidade(txt_Entidade.Text)

                    End If

                    .Close()

                End With

                rec = Nothing

            Else

                ' Non-numeric text clears the entity label, so no old name or credit limit stays
                ' on screen.
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' After the search closes, the observation message is shown only when
    ''' Variaveis.SelecionouRegistroPesquisa reports a selection. It reads the code that
    ''' txt_Entidade holds at that moment.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click

        Try

            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            If Variaveis.SelecionouRegistroPesquisa Then
                ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "Campo: txt_DtInicial"

    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Date boxes filter keystrokes through Funcoes.Numeros, unlike the code boxes, which use
        ' NumerosP.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A non-empty initial date is checked by Format_Data; False cancels and exits before the final
    ''' date is touched. On success, the final date is overwritten with the initial one, and an
    ''' emptied initial box empties the final box too.
    ''' </summary>
    Private Sub txt_DtInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            If Trim(txt_DtInicial.Text) <> "" Then

                If Funcoes.Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    ' The text is copied after Format_Data has run on the box, so the final box
                    ' receives whatever form that helper left in the initial box.
                    txt_DtFinal.Text = txt_DtInicial.Text
                End If

            Else

                txt_DtFinal.Text = ""

            End If

            ' Both error marks are cleared here, because copying makes the range valid again.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Campo: txt_DtFinal"

    Private Sub txt_DtFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.GotFocus
        Call ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtFinal.LostFocus
        Call SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks the final date against the initial one. An earlier final date only shows the message
    ''' and does not cancel, so focus can still leave the box.
    ''' </summary>
    Private Sub txt_DtFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtFinal.Validating

        Try

            If Trim(txt_DtFinal.Text) <> "" Then

                If Funcoes.Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' Both boxes are converted with CType to Date; an initial box that is empty or not
                ' a date makes the conversion throw, which ends in the Catch block.
                If CType(txt_DtFinal.Text, Date) < CType(txt_DtInicial.Text, Date) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final deve ser Maior que a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else

                ' In this branch the text is blank, and IsDate is False for blank text, so the
                ' final box always receives the initial box's text, even when that is empty too.
                If IsDate(txt_DtFinal.Text) = False Then txt_DtFinal.Text = txt_DtInicial.Text

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Campo: txt_DtEmissao_Inicial"

    Private Sub txt_DtEmissao_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        ' Emission date boxes repeat the due date pattern with their own hint texts.
        Call ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same as the initial date: valid text is copied into txt_DtEmissao_Final, an empty box
    ''' empties it, and a Format_Data failure cancels before either is touched.
    ''' </summary>
    Private Sub txt_DtEmissao_Inicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating

        Try

            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then

                If Funcoes.Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                Else
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If

            Else

                txt_DtEmissao_Final.Text = ""

            End If

            ' Both emission error marks are cleared, because the copy makes the range equal at
            ' both ends.
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Campo: txt_DtEmissao_Final"

    Private Sub txt_DtEmissao_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Compares the final emission date with the initial one. An earlier date shows a message but
    ''' does not cancel, and an unconvertible initial box throws into Catch.
    ''' </summary>
    Private Sub txt_DtEmissao_Final_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao_Final.Validating

        Try

            If Trim(txt_DtEmissao_Final.Text) <> "" Then

                If Funcoes.Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) = False Then
                    e.Cancel = True
                    Exit Sub
                End If

                If CType(txt_DtEmissao_Final.Text, Date) < CType(txt_DtEmissao_Inicial.Text, Date) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                End If

            Else

                ' Blank text always fails IsDate, so an emptied final box is refilled from the
                ' initial emission date.
                If IsDate(txt_DtEmissao_Final.Text) = False Then txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "campo: txt_VlInicial"

    Private Sub txt_VlInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.GotFocus
        Call ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlInicial.LostFocus
        Call SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also receives the text of Me.ActiveControl, which during this KeyPress is this
        ' box, so the helper can judge the key against what has been typed so far.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Copies the initial value into the final one without any check, then runs Formata_Campos on
    ''' the form and clears both error marks; nothing here cancels validation.
    ''' </summary>
    Private Sub txt_VlInicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlInicial.Validating

        Try

            txt_VlFinal.Text = txt_VlInicial.Text
            Call Formata_Campos()
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "campo: txt_VlFinal"

    Private Sub txt_VlFinal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.GotFocus
        Call ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlFinal.LostFocus
        Call SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating

        Try

            ' Formata_Campos runs before the comparison, so the two boxes are compared in the form
            ' that helper leaves them in.
            Call Formata_Campos()

            ' With initial 100 and final 50 the message appears, but focus still moves on; 100 and
            ' 100 count as valid and clear both marks. Text that cannot become a Double throws
            ' into Catch.
            If CType(txt_VlFinal.Text, Double) < CType(txt_VlInicial.Text, Double) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Campo: txt_NrDocumento_Inicial"

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' Document numbers share NumerosP with the code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    ''' <summary>
    ''' The initial document number is copied into the final box unchanged, an empty value included,
    ''' and both error marks are cleared.
    ''' </summary>
    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating

        Try

            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Campo: txt_NrDocumento_Final"

    ''' <summary>
    ''' The final document number has no Validating handler, so no range check between the two
    ''' numbers happens in these handlers.
    ''' </summary>
    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Final, 1)
    End Sub

#End Region


End Class
