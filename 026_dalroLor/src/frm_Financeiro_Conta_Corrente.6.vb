' Looks up and validates the code boxes of the current-account form: entity, company,
' chart-of-accounts account, account type, branch and Bacen bank, plus the boleto percentage boxes
' and the limit value. Most code boxes follow one cycle: GotFocus and LostFocus hand the box to
' ComFocus and SemFocus, and KeyPress swaps each typed character through Numeros or NumerosD. The
' key held in Variaveis.Cd_Campo_Pesq opens the matching search form through Centra_Pesquisa.
' Validating runs a SELECT on CnBanco through Abrir_RecordSet and copies the description into the
' paired label. A code with no matching row sets e.Cancel so focus stays in the box, and text
' equal to Variaveis.txt_DescCampo skips the lookup. Exceptions caught in the handlers go to
' Trata_Erros with the handler's name, after any recordset is passed to Fechar_Recordset.
Imports ADODB

Partial Public Class frm_Financeiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

#Region "Entidades"

    ''' <summary>
    ''' Looks up the typed code in TBL_ENTIDADES and copies DS_ENTIDADE into lbl_Entidade. Empty or
    ''' non-numeric text, such as "", takes the Else branch: the label is cleared and the
    ''' required-code message shown, but e.Cancel stays False, so focus may still leave. Only a
    ''' numeric code with no matching row cancels validation.
    ''' </summary>
    Private Sub txt_Entidade_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Dim rs As Recordset = Nothing
        Try
            Dim act As String

            ' A box holding exactly Variaveis.txt_DescCampo is left as it is: no query, and no
            ' change to the label or the error icon.
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Entidade.Text) = True Then

                ' The status text is set before DoEvents so that pending paint messages run and
                ' the text shows while the synchronous query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                Application.DoEvents()

                ' The code goes unquoted into the WHERE clause, so CD_ENTIDADE is compared as a
                ' number; typing 42 gives "... WHERE CD_ENTIDADE = 42".
                act = "SELECT" & _
                      " CD_ENTIDADE," & _
                      " DS_ENTIDADE" & _
                      " FROM DBO.TBL_ENTIDADES" & _
                      " WHERE CD_ENTIDADE = " & txt_Entidade.Text

                ' CursorLocation 3 is ADO's client-side cursor (adUseClient). With it, RecordCount
                ' gives the real row count that the zero test below relies on, where a server-side
                ' forward-only cursor reports -1.
                rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = 3}
                ' Abrir_RecordSet gets the handler and form names along with the recordset and the
                ' SQL; from here on rs is read as open.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, act) : act = ""

                ' With zero rows the error icon is set and e.Cancel = True keeps focus in
                ' txt_Entidade until a code that finds a row is entered.
                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Entidade.Text = rs.Fields("DS_ENTIDADE").Value
                    ' Calling Provider_Erro with an empty message after each successful lookup
                    ' replaces any message left by an earlier failed attempt.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed here on success. If an exception is raised earlier,
                ' the catch below closes it.
                rs.Close() : rs = Nothing

            Else
                lbl_Entidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' rs is still Nothing here when the exception came before the recordset was created;
            ' it is passed to Fechar_Recordset either way.
            Fechar_Recordset(rs)
            ' The error is reported, not rethrown, and e.Cancel keeps whatever value it had when
            ' the exception occurred, so a failed query does not by itself hold focus.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome is set first so that it already names this form when the search runs;
    ''' "frm_Clientes" is passed as the second argument to Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Entidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Empresa"

    ''' <summary>
    ''' The trailing 1 given to ComFocus matches the 1 given to SemFocus on LostFocus. The
    ''' percentage and limit boxes further down pass 0 here instead.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for the
        ' key's code; Convert.ToChar needs that result to lie between 0 and 65535.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' When the key matches Variaveis.Cd_Campo_Pesq, the button handler is called directly,
            ' so the key and btn_Empresa do the same thing; the KeyEventArgs is passed where an
            ' EventArgs is expected.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the entity lookup, against TBL_EMPRESAS: a numeric code with no row cancels
    ''' validation, while non-numeric text clears lbl_Empresa and shows the required-code message
    ''' without cancelling.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Dim rs As Recordset = Nothing
        Try
            Dim act As String

            If txt_Empresa.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                act = "SELECT" & _
                      " CD_EMPRESA," & _
                      " DS_EMPRESA" & _
                      " FROM DBO.TBL_EMPRESAS" & _
                      " WHERE CD_EMPRESA = " & txt_Empresa.Text

                rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = 3}
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, act) : act = ""

                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = rs.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed before leaving the Try; the Catch deals with it only
                ' when an exception skips this line.
                rs.Close() : rs = Nothing

            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(rs)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' "frm_Empresa" is the second argument to Centra_Pesquisa here, and frm_Nome again
            ' names this form before the call.
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Conta Contábil"

    Private Sub txt_Conta_CTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB.GotFocus
        ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB.LostFocus
        SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    ''' <summary>
    ''' F-key lookup mirrors the company box, calling btn_Conta_CTB_Click directly.
    ''' </summary>
    Private Sub txt_Conta_CTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Conta_CTB_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress
        ' Same character filter as the company box, using the value Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_CTB_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB.Validating
        Dim rs As Recordset = Nothing
        Try
            Dim act As String

            ' Unlike the entity and company boxes, non-numeric text is rejected before the
            ' txt_DescCampo comparison, so that comparison only ever sees numeric text. This Exit
            ' Sub leaves e.Cancel False, so an empty account box does not hold focus.
            If Not IsNumeric(txt_Conta_CTB.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Código da Conta Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Conta_CTB.Text = ""
                Exit Sub
            End If
            If txt_Conta_CTB.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_CTB.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                ' The account must belong to the company in the shared Variaveis.Codigo_Empresa,
                ' not to the code in txt_Empresa, and must have X_TIPO 0 and X_ATIVO 1. For code
                ' 1010 and company 2 the clause reads WHERE (CD_CONTA = 1010) AND (CD_EMPRESA = 2)
                ' AND (X_TIPO = 0) AND (X_ATIVO = 1).
                act = "SELECT" & _
                      " DS_CONTA" & _
                      " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                      " WHERE (CD_CONTA = " & txt_Conta_CTB.Text & _
                      ") AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & _
                      ") AND (X_TIPO = 0)" & _
                      " AND (X_ATIVO = 1)"

                rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = 3}
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, act) : act = ""

                ' A row whose code exists but fails the company, X_TIPO or X_ATIVO filter counts
                ' as not found, with the same message as an unknown code.
                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Only DS_CONTA is selected, because the code is already in the box.
                    lbl_Conta_CTB.Text = rs.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close() : rs = Nothing

            Else
                lbl_Conta_CTB.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Código da Conta Contábil é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(rs)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' An empty string is the second argument here, unlike the entity, company and branch
            ' searches.
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tipo de Conta"

    Private Sub txt_Tipo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus
        ComFocus(Me, txt_Tipo, "Código do Tipo de Conta.", 1)
    End Sub

    Private Sub txt_Tipo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus
        SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Tipo_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        Dim rs As Recordset = Nothing
        Try
            Dim act As String

            ' Same guard order as the account box: non-numeric text shows the required message and
            ' exits before the txt_DescCampo check, without cancelling.
            If Not IsNumeric(txt_Tipo.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Código do Tipo de Conta é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Tipo.Text = ""
                Exit Sub
            End If
            If txt_Tipo.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Conta."
                Application.DoEvents()

                ' The type code goes unquoted into the WHERE clause; typing 3 gives "... WHERE
                ' CD_TIPO = 3" against TBL_FINANCEIRO_CONTA_CORRENTE_TIPOS.
                act = "SELECT" & _
                      " DS_TIPO" & _
                      " FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_TIPOS " & _
                      " WHERE CD_TIPO = " & txt_Tipo.Text

                rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = 3}
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, act) : act = ""

                ' No row cancels validation; a row writes DS_TIPO to lbl_Tipo and clears the error
                ' icon.
                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhum Tipo de Conta com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo.Text = rs.Fields("DS_TIPO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close() : rs = Nothing

            Else
                lbl_Tipo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Código do Tipo de Conta é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Fechar_Recordset(rs)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Tipo.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' The type search also gets an empty second argument.
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Tipos, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Filial"

    ''' <summary>
    ''' The branch region handles only the search button, which passes "frm_Filial" to
    ''' Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


#Region "BANCO"
    ''' <summary>
    ''' Hint text for the Bacen box; the same 1 flag pairs ComFocus with SemFocus.
    ''' </summary>
    Private Sub txt_Bacen_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bacen.GotFocus
        ComFocus(Me, txt_Bacen, "Código do Banco Central.", 1)
    End Sub

    Private Sub txt_Bacen_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Bacen.LostFocus
        SemFocus(Me, txt_Bacen, 1)
    End Sub


    Private Sub txt_Bacen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Bacen.KeyDown
        Try
            ' The search key opens the Bacen search, as clicking btn_Bacen does.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Bacen_Click(sender, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Bacen_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Bacen.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Bacen_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Bacen.Validating
        Dim rs As Recordset = Nothing
        Try
            Dim act As String

            ' Besides skipping the lookup, the txt_DescCampo case disables cmbLayoutDDA. The combo
            ' is enabled only on the branch where a bank row is found.
            If txt_Bacen.Text = Variaveis.txt_DescCampo Then
                cmbLayoutDDA.Enabled = False
                Exit Sub
            End If
            If IsNumeric(txt_Bacen.Text) = True Then


                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Bacen."
                Application.DoEvents()

                ' The bank number is quoted, so NR_BANCO is compared as a string and leading zeros
                ' matter: typing 1 gives WHERE NR_BANCO = '1', which is a different value from
                ' '001'.
                act = "SELECT CD_BACEN, DS_BANCO, NR_BANCO" & _
                    " FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_BACEN" & _
                    " WHERE NR_BANCO = '" & txt_Bacen.Text & "'"




                rs = New ADODB.Recordset With {.ActiveConnection = CnBanco, .CursorLocation = 3}
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, act) : act = ""

                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' On a match the box is overwritten with CD_BACEN, replacing the typed bank
                    ' number, while the label shows NR_BANCO, " - " and DS_BANCO; for example,
                    ' NR_BANCO 10 with DS_BANCO "X" gives "10 - X". When the box is validated
                    ' again, the query matches NR_BANCO against this CD_BACEN value.
                    txt_Bacen.Text = rs.Fields("CD_BACEN").Value
                    lbl_Bacen.Text = rs.Fields("NR_BANCO").Value & " - " & rs.Fields("DS_BANCO").Value
                    ' The DDA layout combo becomes usable only here, after a bank row is found.
                    cmbLayoutDDA.Enabled = True
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close() : rs = Nothing

            Else
                ' Non-numeric text clears the label and the error icon and disables cmbLayoutDDA,
                ' but shows no message and does not cancel. Unlike the account and type codes, the
                ' bank box may be left empty.
                lbl_Bacen.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Bacen, "", ErrorIconAlignment.MiddleLeft)
                cmbLayoutDDA.Enabled = False

            End If

        Catch ex As Exception
            Fechar_Recordset(rs)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Bacen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Bacen.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' Same search pattern as the type box, with an empty second argument.
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente_Bacen, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


    Private Sub txt_PrMulta_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMulta.GotFocus
        ' The percentage boxes pass 0 to ComFocus, while their LostFocus still passes 1 to
        ' SemFocus.
        ComFocus(Me, txt_PrMulta, "Percentual de Multa Boleto.", 0)
    End Sub

    Private Sub txt_PrMulta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMulta.KeyPress
        ' NumerosD also gets the current text. During KeyPress, Me.ActiveControl is the box that
        ' receives the key, so this same line serves every decimal box that repeats it.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub


    Private Sub txt_PrMulta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMulta.LostFocus
        SemFocus(Me, txt_PrMulta, 1)

    End Sub

    Private Sub txt_PrMulta_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMulta.Validating
        Try
            If txt_PrMulta.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Formata_Campos takes no argument and is called on every validation except the
            ' txt_DescCampo case. No e.Cancel is ever set here, so these boxes never hold focus.
            Formata_Campos()


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_PrJuros_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrJuros.GotFocus
        ' Hint for the interest percentage, with the same 0 flag as the fine box.
        ComFocus(Me, txt_PrJuros, "Percentual de Juros Boleto.", 0)
    End Sub

    Private Sub txt_PrJuros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrJuros.KeyPress
        ' Decimal filter through NumerosD, the same as the fine percentage box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub


    Private Sub txt_PrJuros_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrJuros.LostFocus
        SemFocus(Me, txt_PrJuros, 1)

    End Sub

    Private Sub txt_PrJuros_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrJuros.Validating
        Try
            If txt_PrJuros.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Interest is formatted by the same Formata_Campos call as the fine, with the same
            ' txt_DescCampo skip.
            Formata_Campos()


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrDesconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.GotFocus
        ' Discount percentage uses the same focus flags as the other percentage boxes.
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto Boleto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub


    Private Sub txt_PrDesconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)

    End Sub

    Private Sub txt_PrDesconto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Try
            If txt_PrDesconto.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' A discount edit also runs the shared Formata_Campos and never cancels validation.
            Formata_Campos()


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrAcrescimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrAcrescimo.GotFocus
        ' Surcharge percentage follows the same GotFocus 0 and LostFocus 1 pairing.
        ComFocus(Me, txt_PrAcrescimo, "Percentual de Acréscimo Boleto.", 0)
    End Sub

    Private Sub txt_PrAcrescimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrAcrescimo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub


    Private Sub txt_PrAcrescimo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrAcrescimo.LostFocus
        SemFocus(Me, txt_PrAcrescimo, 1)

    End Sub

    Private Sub txt_PrAcrescimo_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrAcrescimo.Validating
        Try
            If txt_PrAcrescimo.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' The surcharge box ends the group of four percentage boxes that call Formata_Campos
            ' on validation.
            Formata_Campos()


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlLimite_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlLimite.GotFocus
        ' The limit value takes the decimal treatment: 0 to ComFocus here and NumerosD on
        ' KeyPress.
        ComFocus(Me, txt_VlLimite, "Valor do Limite da Conta.", 0)
    End Sub

    Private Sub txt_VlLimite_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlLimite.KeyPress
        ' As with the percentages, the text passed to NumerosD comes from the active control,
        ' which is txt_VlLimite while it receives the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub


End Class
