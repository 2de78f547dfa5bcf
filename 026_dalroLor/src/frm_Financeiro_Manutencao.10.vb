' Drives the lookup fields and toolbar filter buttons of the financial maintenance form. The code
' fields (carteira, forma de pagamento, conta corrente, empresa, filial) follow a common pattern.
' GotFocus and LostFocus call ComFocus and SemFocus, KeyPress passes each typed character through
' Numeros or NumerosP, and KeyDown runs the matching search button when the key equals
' Cd_Campo_Pesq. Validating queries the database through CnBanco and Abrir_RecordSet, then fills
' the paired label or shows an error on frm_Principal.ErrorProvider and cancels. Search buttons
' set the shared frm_Nome before calling Centra_Pesquisa.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves the typed carteira code to its description. Text equal to txt_DescCampo skips
    ''' validation entirely. Non-numeric text, including an empty box, clears lbl_Carteira and the
    ''' error icon without cancelling, so the field may be left blank. An exception goes to
    ''' Trata_Erros and leaves e.Cancel unset, so focus is allowed to leave.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try

            Dim Sql As String
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' runs on the UI thread.
                Application.DoEvents()
                Dim rs As New Recordset

                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor matters for the RecordCount test below: ADO reports
                    ' RecordCount as -1 for a forward-only server cursor, which would never equal
                    ' 0 and would send an unknown code into the Fields read.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' When validarFiliaisCarteiraPagamento is set, the query text comes from
                ' ValidarFiliaisCarteira with the code converted by CInt. Whatever it returns must
                ' select a DS_CARTEIRA column, because that field is read by name below. Otherwise
                ' only an active row (X_ATIVO = 1) with exactly this code qualifies.
                If validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)

                Else
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                Sql = String.Empty

                ' No row means the code is unknown or, in the direct query, inactive; setting
                ' e.Cancel keeps focus in txt_Carteira until it is corrected or blanked. With
                ' rows, the first row's description is shown and the error text is reset to empty.
                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = rs.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                rs.Close()
                rs = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
            Exit Sub
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' frm_Nome is assigned before Centra_Pesquisa so it already holds the form name plus _Carteira
    ''' when frm_PesqPadrao opens with the frm_Carteira argument. Each lookup button writes its own
    ''' suffix, so the value differs per field.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Me.Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    ''' <summary>
    ''' The typed character is replaced by the character whose code Numeros returns for the original
    ''' one. txt_Conta_Corrente uses the same conversion, while the empresa and filial fields use
    ''' NumerosP.
    ''' </summary>
    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the search button handler directly,
            ' passing the KeyEventArgs as its EventArgs argument.
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same lookup cycle as txt_Carteira_Validating but for forms of payment, filling lbl_FrPagto
    ''' with DS_FORMA_PAGAMENTO and cancelling on no match.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            Dim Sql As String
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()
                Dim rs As New Recordset
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' ValidarFiliaisFormaPagamento gets True as its second argument, where the
                ' carteira lookup passes False. Its query must also expose DS_FORMA_PAGAMENTO for
                ' the read below.
                If validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)

                Else
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)

                Sql = String.Empty

                ' A cancelled validation here blocks the focus change exactly as for the carteira
                ' field.
                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Me.lbl_FrPagto.Text = rs.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                rs.Close()
                rs = Nothing
            Else
                Me.lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the _FrPagto suffix and the frm_Forma_Pagamento argument on the shared frm_PesqPadrao
    ''' search form.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Chamada Rotinas Toolbar"

    ''' <summary>
    ''' All five filter buttons run the same dispatch. Which button was clicked is not used here;
    ''' only the current cmb_Exibir text picks one of four list routines. The text must match a
    ''' caption exactly, so any other text, including an empty combo, does nothing.
    ''' </summary>
    Private Sub X_EmAberto_Click(sender As Object, e As EventArgs) Handles X_EmAberto.Click
        Select Case Me.cmb_Exibir.Text
            Case "TÍTULOS À RECEBER"
                Contas_AReceber()
            Case "TÍTULOS À PAGAR"
                Contas_APagar()
            Case "CHEQUES EMITIDOS"
                Cheques_Emitidos()
            Case "CHEQUES RECEBIDOS"
                Cheques_Recebidos()
        End Select
    End Sub

    ''' <summary>
    ''' Identical body to X_EmAberto_Click. A new cmb_Exibir option must be added to all five Select
    ''' blocks to be reachable from every button.
    ''' </summary>
    Private Sub X_AVencer_Click(sender As Object, e As EventArgs) Handles X_AVencer.Click
        Select Case Me.cmb_Exibir.Text
            Case "TÍTULOS À RECEBER"
                Contas_AReceber()
            Case "TÍTULOS À PAGAR"
                Contas_APagar()
            Case "CHEQUES EMITIDOS"
                Cheques_Emitidos()
            Case "CHEQUES RECEBIDOS"
                Cheques_Recebidos()
        End Select
    End Sub

    Private Sub X_Baixados_Click(sender As Object, e As EventArgs) Handles X_Baixados.Click
        Select Case Me.cmb_Exibir.Text
            Case "TÍTULOS À RECEBER"
                Contas_AReceber()
            Case "TÍTULOS À PAGAR"
                Contas_APagar()
            Case "CHEQUES EMITIDOS"
                Cheques_Emitidos()
            Case "CHEQUES RECEBIDOS"
                Cheques_Recebidos()
        End Select
    End Sub

    Private Sub X_Todos_Click(sender As Object, e As EventArgs) Handles X_Todos.Click
        Select Case Me.cmb_Exibir.Text
            Case "TÍTULOS À RECEBER"
                Contas_AReceber()
            Case "TÍTULOS À PAGAR"
                Contas_APagar()
            Case "CHEQUES EMITIDOS"
                Cheques_Emitidos()
            Case "CHEQUES RECEBIDOS"
                Cheques_Recebidos()
        End Select
    End Sub

    Private Sub X_Vencidos_Click(sender As Object, e As EventArgs) Handles X_Vencidos.Click
        Select Case Me.cmb_Exibir.Text
            Case "TÍTULOS À RECEBER"
                Contas_AReceber()
            Case "TÍTULOS À PAGAR"
                Contas_APagar()
            Case "CHEQUES EMITIDOS"
                Cheques_Emitidos()
            Case "CHEQUES RECEBIDOS"
                Cheques_Recebidos()
        End Select
    End Sub


#End Region

    ''' <summary>
    ''' Passes 0 as the last ComFocus argument, while this field's LostFocus handler and the other
    ''' fields' GotFocus handlers pass 1.
    ''' </summary>
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Account lookup whose filter depends on the logged-in user and on
    ''' Usa_Controle_Conta_Corrente. Every branch requires X_ATIVO = 1 and binds the row to
    ''' Codigo_Empresa and Codigo_Filial, and every query must return DS_CONTA_CORRENTE for the
    ''' label.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try

            If txt_Conta_Corrente.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Conta_Corrente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()
                Dim rs As New Recordset
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Sql As String

                ' Three query shapes are possible. With a user code and
                ' Usa_Controle_Conta_Corrente = 0, the view is used with the all-branches
                ' exception. With control enabled, the account must also be granted in an access
                ' table. With Codigo_Usuario = 0, the view is used without the exception. Example:
                ' with Codigo_Filial = 2, an account of filial 5 flagged X_EXIBIR_TODAS_FILIAIS =
                ' 1 is accepted only in the first case.
                If Codigo_Usuario <> 0 Then
                    If Usa_Controle_Conta_Corrente = 0 Then
                        ' An account passes if it belongs to the current company and to the
                        ' current branch, or to any branch if flagged X_EXIBIR_TODAS_FILIAIS = 1.
                        Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND " & _
                              "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        ' A numeric Cod_Grupo_Usuario selects the group grant table keyed by
                        ' CD_GRUPO. Anything else, such as an empty group code, falls back to the
                        ' per-user table keyed by CD_CODUSUARIO. Both joins match the exact branch
                        ' and ignore X_EXIBIR_TODAS_FILIAIS.
                        If IsNumeric(Cod_Grupo_Usuario) Then
                            Sql = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                  "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                  "dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON " & _
                                  "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                  "WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " & _
                                  "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") " & _
                                  "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            Sql = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE " & _
                                  "FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN " & _
                                  "dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON " & _
                                  "dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE " & _
                                  "WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") " & _
                                  "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") " & _
                                  "AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                        End If
                    End If
                Else
                    ' Codigo_Usuario = 0 skips the access tables altogether and accepts only
                    ' accounts of the current branch.
                    Sql = "SELECT DS_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND  " & _
                          "(CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                Sql = String.Empty
                ' With the join queries, no row also covers an active account that the user or
                ' group holds no grant for, and the message shown is the same as for an unknown
                ' code.
                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente.Text = rs.Fields("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
                End If
                rs.Close()
                rs = Nothing
            Else
                lbl_Conta_Corrente.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)
            End If
            Exit Sub
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the carteira and forma de pagamento buttons, this one opens
    ''' frm_PesqFinanceiro_Conta_Corrente instead of the shared frm_PesqPadrao.
    ''' </summary>
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            frm_Nome = Me.Name & "_ContaCorrente"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles ed_Empresa.GotFocus
        ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles ed_Empresa.LostFocus
        SemFocus(Me, ed_Empresa, 1)
    End Sub

    ''' <summary>
    ''' The empresa and filial fields filter keys through NumerosP instead of Numeros.
    ''' </summary>
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Empresa lookup whose query filters on the code alone, with no X_ATIVO condition, so any row
    ''' in TBL_EMPRESAS with this code is accepted.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles ed_Empresa.Validating
        Try
            Dim Sql As String

            If ed_Empresa.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(ed_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()
                Dim rs As New Recordset
                With rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & ed_Empresa.Text
                Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, Sql)
                Sql = String.Empty
                If rs.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = rs.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                rs.Close()
                rs = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
            Exit Sub
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' frm_Nome gets the bare form name with no suffix here, unlike the carteira, forma de
    ''' pagamento and conta corrente buttons.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The filial field uses the same focus, key filter and search-key handlers as the empresa
    ''' field.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' The search key runs btn_Filial_Click directly, mirroring the empresa field.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
