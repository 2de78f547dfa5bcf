' Runs the lookup fields of the service order configuration form: default series for NF and NFS,
' document types for entry and return, payment method and wallet. Every field follows one cycle.
' KeyPress passes each typed character through Numeros. The Cd_Campo_Pesq key opens the same
' search as the field's button. Validating looks up the typed code through CnBanco and
' Abrir_RecordSet, then either writes the description into the paired label or flags the field in
' frm_Principal.ErrorProvider and keeps focus there. Each search button first stores a
' field-specific tag in the shared frm_Nome and then calls Centra_Pesquisa, so the tag must be set
' before the search opens.
Imports System.ComponentModel

Partial Public Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

    ' Uso Interno

#Region "Séries Padrão Nota Fiscal"
    ''' <summary>
    ''' Only the key held in Cd_Campo_Pesq reacts. It calls the button's Click handler directly,
    ''' passing the KeyEventArgs as its EventArgs, so the keyboard and the mouse open the same
    ''' search with the same frm_Nome tag.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_NF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validation runs in three ways. Text equal to txt_DescCampo returns at once and leaves the
    ''' label and error icon as they are. Numeric text such as "12" is looked up in the database.
    ''' Any other text, including an empty field, clears the label and lets focus leave.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie_Padrao_NF.Validating
        Try
            If txt_Serie_Padrao_NF.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Serie_Padrao_NF.Text) = True Then
                ' The status text is set and DoEvents lets it paint before the query blocks the UI
                ' thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                Application.DoEvents()

                Dim rc As New ADODB.Recordset

                With rc
                    ' A client-side cursor makes RecordCount report the real number of rows, which
                    ' the zero test below depends on; a server-side forward-only ADO cursor
                    ' reports -1 instead.
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim strSQL As String

                ' Filters by series code, the current Codigo_Filial and Codigo_Empresa, and active
                ' rows only. The typed text goes into the SQL unquoted, so it only works because
                ' IsNumeric passed above.
                strSQL = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_Serie_Padrao_NF.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                ' Fills rc from strSQL; the method name and form name are passed along with it.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rc, strSQL)
                strSQL = String.Empty

                ' No match: the field gets the error icon, and e.Cancel keeps focus in the box
                ' until a valid code or non-numeric text is entered.
                If rc.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                Else
                    ' Only the first row's DS_SERIE is shown if several rows match.
                    lbl_Serie_Padrao_NF.Text = rc.Fields("DS_SERIE").Value
                    ' The success path calls Provider_Erro with an empty message, the same call
                    ' used on the non-numeric path, so a message left by an earlier failed code
                    ' does not linger.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed on both the found and not-found paths before the method
                ' ends.
                rc.Close()
                rc = Nothing
            Else
                ' Non-numeric text never reaches the database and never cancels, so the user can
                ' leave the field blank.
                lbl_Serie_Padrao_NF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Exceptions are reported with the handler name. If the error happens before e.Cancel
            ' is set, focus is allowed to leave the field.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Padrao_NF_Click(sender As Object, e As EventArgs) Handles btn_Serie_Padrao_NF.Click
        Try
            ' frm_Nome holds the form name plus "_Serie_Padrao_NF". The same search form serves
            ' the NFS field below, which differs only by the "_Serie_Padrao_NFS" suffix.
            frm_Nome = Name & "_Serie_Padrao_NF"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_Padrao_NFS_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.GotFocus
        ' Hands the field and its help text to ComFocus with the argument 1. LostFocus makes the
        ' matching SemFocus call with the same argument.
        ComFocus(Me, txt_Serie_Padrao_NFS, "Código Série Padrão NFS.", 1)
    End Sub

    Private Sub txt_Serie_Padrao_NFS_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.LostFocus
        SemFocus(Me, txt_Serie_Padrao_NFS, 1)
    End Sub

    Private Sub txt_Serie_Padrao_NFS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie_Padrao_NFS.KeyPress
        ' Each typed character goes to Numeros as its character code, and the code returned
        ' replaces the keystroke, so whatever Numeros returns is what the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Serie_Padrao_NFS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NFS.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_NFS_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as the NF field against the same series table, same branch and company filter.
    ''' Only the target controls differ.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NFS_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie_Padrao_NFS.Validating
        Try
            If txt_Serie_Padrao_NFS.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Serie_Padrao_NFS.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                Application.DoEvents()

                Dim rc As New ADODB.Recordset

                With rc
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                Dim strSQL As String

                ' The same active-series query as the NF field, built from the NFS text box.
                strSQL = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_Serie_Padrao_NFS.Text & " AND CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rc, strSQL)
                strSQL = String.Empty

                If rc.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                Else
                    lbl_Serie_Padrao_NFS.Text = rc.Fields("DS_SERIE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "", ErrorIconAlignment.MiddleLeft)
                End If

                rc.Close()
                rc = Nothing
            Else
                lbl_Serie_Padrao_NFS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Padrao_NFS_Click(sender As Object, e As EventArgs) Handles btn_Serie_Padrao_NFS.Click
        Try
            ' The "_Serie_Padrao_NFS" suffix is the only thing separating this search from the NF
            ' one.
            frm_Nome = Name & "_Serie_Padrao_NFS"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Tipo Documento Entrada"
    Private Sub txt_TipoDoc_Entrada_GotFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc_Entrada.GotFocus
        ComFocus(Me, txt_TipoDoc_Entrada, "Tipo de Documento - Entrada.", 1)
    End Sub

    Private Sub txt_TipoDoc_Entrada_LostFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc_Entrada.LostFocus
        SemFocus(Me, txt_TipoDoc_Entrada, 1)
    End Sub

    Private Sub txt_TipoDoc_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoDoc_Entrada.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TipoDoc_Entrada_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TipoDoc_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoDoc_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same validation cycle as the series fields, but against SEL_TIPO_DOCUMENTOS.
    ''' </summary>
    Private Sub txt_TipoDoc_Entrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_TipoDoc_Entrada.Validating
        Try
            If txt_TipoDoc_Entrada.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TipoDoc_Entrada.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()

                Dim rc As New ADODB.Recordset
                Dim strSQL As String = ""

                With rc
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Document types are filtered by company and active flag only, with no branch
                ' condition, unlike the series query.
                strSQL = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & txt_TipoDoc_Entrada.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rc, strSQL)
                strSQL = String.Empty

                If rc.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc_Entrada, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                Else
                    ' Shows DS_TIPODOCUMENTO. CD_TIPODOCUMENTO is also selected but not read here.
                    lbl_TipoDoc_Entrada.Text = rc.Fields("DS_TIPODOCUMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc_Entrada, "", ErrorIconAlignment.MiddleLeft)
                End If

                rc.Close()
                rc = Nothing
            Else
                lbl_TipoDoc_Entrada.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc_Entrada, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_TipoDoc_Entrada_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc_Entrada.Click
        Try
            ' The "_Entrada" tag goes with frm_PesqTipo_Documentos. The return field opens the
            ' same search with "_Devolucao".
            frm_Nome = Name & "_Entrada"
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Tipo Documento Devolução"
    Private Sub txt_TipoDoc_Devolucao_GotFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc_Devolucao.GotFocus
        ComFocus(Me, txt_TipoDoc_Devolucao, "Tipo de Documento - Entrada.", 1)
    End Sub

    Private Sub txt_TipoDoc_Devolucao_LostFocus(sender As Object, e As EventArgs) Handles txt_TipoDoc_Devolucao.LostFocus
        SemFocus(Me, txt_TipoDoc_Devolucao, 1)
    End Sub

    Private Sub txt_TipoDoc_Devolucao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TipoDoc_Devolucao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_TipoDoc_Devolucao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_TipoDoc_Devolucao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TipoDoc_Devolucao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same query and rules as the entry document type, writing to the return field's controls
    ''' instead.
    ''' </summary>
    Private Sub txt_TipoDoc_Devolucao_Validating(sender As Object, e As CancelEventArgs) Handles txt_TipoDoc_Devolucao.Validating
        Try
            If txt_TipoDoc_Devolucao.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_TipoDoc_Devolucao.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Documento."
                Application.DoEvents()

                Dim rc As New ADODB.Recordset
                Dim strSQL As String = ""

                With rc
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The return field reads the same view and filters as the entry field, so both
                ' accept the same set of codes.
                strSQL = "SELECT CD_TIPODOCUMENTO, DS_TIPODOCUMENTO FROM DBO.SEL_TIPO_DOCUMENTOS WHERE CD_TIPODOCUMENTO = " & txt_TipoDoc_Devolucao.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rc, strSQL)
                strSQL = String.Empty

                If rc.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc_Devolucao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                Else
                    lbl_TipoDoc_Devolucao.Text = rc.Fields("DS_TIPODOCUMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc_Devolucao, "", ErrorIconAlignment.MiddleLeft)
                End If

                rc.Close()
                rc = Nothing
            Else
                lbl_TipoDoc_Devolucao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc_Devolucao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_TipoDoc_Devolucao_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc_Devolucao.Click
        Try
            ' The "_Devolucao" tag is all that tells this search apart from the entry one on
            ' frm_PesqTipo_Documentos.
            frm_Nome = Name & "_Devolucao"
            Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Formas de Pagamento"
    Private Sub txt_Forma_Pagamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Forma_Pagamento.GotFocus
        ComFocus(Me, txt_Forma_Pagamento, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_Forma_Pagamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Forma_Pagamento.LostFocus
        SemFocus(Me, txt_Forma_Pagamento, 1)
    End Sub

    Private Sub txt_Forma_Pagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Forma_Pagamento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Forma_Pagamento_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Forma_Pagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Forma_Pagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Payment method validation works like the others, except the SQL text can come from two
    ''' sources.
    ''' </summary>
    Private Sub txt_Forma_Pagamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Forma_Pagamento.Validating
        Try
            If txt_Forma_Pagamento.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Forma_Pagamento.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim rc As New ADODB.Recordset

                rc.ActiveConnection = CnBanco
                rc.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim strSQL As String

                ' validarFiliaisCarteiraPagamento picks the source. When it is set,
                ' Funcoes.ValidarFiliaisFormaPagamento returns the SQL for the code. Otherwise the
                ' inline query checks only the code and active flag, with no branch or company
                ' filter. Either query must return a DS_FORMA_PAGAMENTO column, because the
                ' success branch reads it.
                If validarFiliaisCarteiraPagamento Then
                    ' CInt runs after IsNumeric. Text such as "99999999999" passes IsNumeric but
                    ' overflows Int32, so the exception goes to the Catch, which reports it
                    ' without cancelling.
                    strSQL = CStr(Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_Forma_Pagamento.Text), False, False))
                Else
                    strSQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_Forma_Pagamento.Text & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rc, strSQL)
                strSQL = String.Empty

                If rc.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                Else
                    ' The label takes DS_FORMA_PAGAMENTO from the first row, whichever query
                    ' produced it.
                    lbl_Forma_Pagamento.Text = rc.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
                End If

                rc.Close()
                rc = Nothing
            Else
                lbl_Forma_Pagamento.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Forma_Pagamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Forma_Pagamento_Click(sender As Object, e As EventArgs) Handles btn_Forma_Pagamento.Click
        Try
            ' The "_FrPagto" tag goes with the generic frm_PesqPadrao, which receives
            ' "frm_Forma_Pagamento" as the form name.
            frm_Nome = Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Carteiras"
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    ''' <summary>
    ''' This KeyDown sends the search key to btn_Carteira_Click, like the other fields.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Wallet validation mirrors the payment method field and uses the same
    ''' validarFiliaisCarteiraPagamento flag to choose its query.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim rc As New ADODB.Recordset

                rc.ActiveConnection = CnBanco
                rc.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim strSQL As String

                ' With the flag set, Funcoes.ValidarFiliaisCarteira builds the SQL from the CInt
                ' code, so the same overflow case applies. Otherwise the inline query filters on
                ' code and active flag only.
                If validarFiliaisCarteiraPagamento Then
                    strSQL = CStr(Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    strSQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rc, strSQL)
                strSQL = String.Empty

                If rc.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                Else
                    ' Both query sources must expose DS_CARTEIRA, which is read from the first
                    ' row.
                    lbl_Carteira.Text = rc.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                rc.Close()
                rc = Nothing
            Else
                ' Non-numeric or empty text clears the wallet label and error icon without
                ' querying.
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region

End Class
