' Drives a form that edits the requisition settings kept in TBL_CONFIGURACOES_REQUISICAO for one
' company and branch, with lookup fields for company, branch, portfolio, payment method and
' freight. When the form is shown, it either reopens an existing configuration through Localizar
' or fills company and branch from the session codes Codigo_Empresa and Codigo_Filial. Every
' lookup field follows the same cycle: ComFocus and SemFocus on focus changes, a KeyPress filter
' through Numeros, a search key or button that sets the shared frm_Nome before Centra_Pesquisa,
' and a Validating handler. That handler queries the database through ADODB and shows either a
' description label or an error through frm_Principal.ErrorProvider. Handlers wrapped in Try send
' their errors to Trata_Erros, tagged with the handler name taken by reflection.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports ADODB
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class frm_Requisicao_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Rotinas do Formulario"

    ''' <summary>
    ''' A click becomes a simulated key press: Busca_Descricao_Tecla gives the key name for
    ''' Cd_Ajuda, and the braces make SendKeys treat it as a named key. The button therefore runs
    ''' whatever handles that key rather than logic of its own.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the help button, sending the key named for Cd_InfoTab.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exit also goes through the keyboard by sending the key named for Cd_Sair, so closing follows
    ''' the same path as pressing that key.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Requisicao_Configuracoes_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Try
            ' frm_Nome is shared state that other forms can set. When it is CHAMOU_CADASTRO and a
            ' positive Codigo_Pesquisado was handed over, that record is loaded directly and the
            ' company and branch check below is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            ' The status text is set, and DoEvents lets it repaint before the database calls below
            ' block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
            Application.DoEvents()

            ' A configuration already stored for the session's company and branch is reopened
            ' instead of starting a new one. The CD_CONFIGURACAO returned by Busca_Campo_Tabela
            ' becomes Codigo_Pesquisado and Localizar loads it. For example, company 1 with branch
            ' 2 and a stored row opens that row rather than a blank form.
            If Busca_Count("TBL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then
                Codigo_Pesquisado = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                Localizar()
            Else
                ' No configuration exists yet, so the fields start from the session codes. The
                ' description labels are filled only when those codes are numeric, because they
                ' are concatenated into the WHERE clause.
                txt_Empresa.Text = Codigo_Empresa
                txt_Filial.Text = Codigo_Filial

                If IsNumeric(txt_Empresa.Text) Then
                    lbl_Empresa.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")
                End If
                If IsNumeric(txt_Filial.Text) Then
                    lbl_Filial.Text = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text, "", "")
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Campo Empresa"

    ''' <summary>
    ''' ComFocus and SemFocus are called as a pair with the same control and a last argument of 1,
    ''' on entering and leaving each field. The text passed on entry is the hint shown for that
    ''' field.
    ''' </summary>
    Private Sub txt_Empresa_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' Each keystroke is replaced by the character whose code Numeros returns for the typed
        ' one, so Numeros decides what reaches the box. Every code field in this form uses the
        ' same line.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button, by
            ' reusing btn_Empresa_Click with the key event passed as its EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when focus leaves txt_Empresa. A numeric code is looked up in TBL_EMPRESAS: no match
    ''' sets an error and cancels the event, and a match fills lbl_Empresa and clears the error.
    ''' Non-numeric text clears the label and marks the field as required without cancelling, so
    ''' focus can still move on.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating
        Dim Tabela As Recordset = Nothing
        Dim Sql As String = ""
        Try
            ' Text equal to txt_DescCampo is left unvalidated, with no query and no change to the
            ' error state.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub
            ' The IsNumeric check keeps the text that is concatenated into the SQL below to a
            ' numeric value.
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Tabela = New ADODB.Recordset
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes RecordCount return the real row count. ADO can
                    ' report -1 with other cursors, which would slip past the zero test below.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
                Sql = String.Empty

                If Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling the Validating event keeps focus in the box until a valid code or
                    ' a non-numeric text is entered.
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = Tabela.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tabela.Close()

                ' Tabela is cleared after closing, so on the normal path the Finally block passes
                ' Nothing to Fechar_Recordset. Only when an exception interrupts the steps above
                ' does it receive the recordset, which may still be open.
                Tabela = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            Fechar_Recordset(Tabela)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As System.Object, e As System.EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome records this form as the caller before the company search opens through
            ' Centra_Pesquisa.
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Campo Filial"

    Private Sub txt_Filial_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            ComFocus(Me, txt_Filial, "Código da Filial.", 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            SemFocus(Me, txt_Filial, 1)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the company field, an empty branch code is reported as required and the method
    ''' returns before any other check. The event is still not cancelled in that case.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Dim Tabela As Recordset
        Dim Sql As String = ""
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If txt_Filial.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Tabela = New ADODB.Recordset
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The branch must belong to the company typed in txt_Empresa, or to the session
                ' company Codigo_Empresa when none is typed.
                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text &
                    " AND CD_EMPRESA = " & IIf(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, Codigo_Empresa)
                ' With txt_Empresa = 1 and txt_Filial = 3, the query asks for branch 3 of company
                ' 1. A branch code that exists only under another company returns no row, and the
                ' event is cancelled.
                Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
                Sql = String.Empty

                If Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The description is read from the first row of the client-side recordset.
                    lbl_Filial.Text = Tabela.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tabela.Close()

                Tabela = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set before Centra_Pesquisa, the same order every search button here
            ' uses, so the caller is recorded before the search form is shown.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Historico de Alteracoes"
    ''' <summary>
    ''' The change history opens only when lbl_Cod holds a numeric code; otherwise the click does
    ''' nothing. This handler has no Try block, so an error in it does not reach Trata_Erros.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "Campo Carteira"

    Private Sub txt_Carteira_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Carteira.GotFocus
        ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Carteira.LostFocus
        SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the portfolio code like the other fields, but the query depends on the form's
    ''' validarFiliaisCarteiraPagamento flag. An empty or non-numeric code is accepted: the label is
    ''' cleared and the error removed, unlike company and branch, which are reported as required.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Dim Tabela As Recordset
        Dim Sql As String = ""
        Try
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Tabela = New ADODB.Recordset
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' When the flag is set, ValidarFiliaisCarteira builds the SQL from the code, and
                ' its result must still return a DS_CARTEIRA column because the label reads that
                ' field. Otherwise only rows with X_ATIVO = 1 match, so an inactive portfolio
                ' fails just like a missing one. CInt throws on numeric text beyond the Integer
                ' range, which ends in Trata_Erros.
                If Me.validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
                Sql = String.Empty

                If Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = Tabela.Fields("DS_CARTEIRA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tabela.Close()

                Tabela = Nothing
            Else
                lbl_Carteira.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As System.Object, e As System.EventArgs) Handles btn_Carteira.Click
        ' Portfolio, payment method and freight all open frm_PesqPadrao, so the suffix added to
        ' frm_Nome is the value here that tells them apart. The second argument of Centra_Pesquisa
        ' also differs per field.
        frm_Nome = Me.Name & "_Carteira"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
    End Sub
#End Region

#Region "Campo FrPagto"

    Private Sub txt_FrPagto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the portfolio validation. The same flag switches between
    ''' ValidarFiliaisFormaPagamento and a query restricted to active payment methods, and whichever
    ''' SQL is chosen must expose DS_FORMA_PAGAMENTO. A blank or non-numeric code clears the label
    ''' without an error.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Dim Tabela As Recordset
        Dim Sql As String = ""
        Try
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Tabela = New ADODB.Recordset
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' CInt runs only after IsNumeric has passed; even so, a value beyond the Integer
                ' range throws and is reported through Trata_Erros.
                If Me.validarFiliaisCarteiraPagamento Then
                    Sql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
                Sql = String.Empty

                If Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = Tabela.Fields("DS_FORMA_PAGAMENTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tabela.Close()

                Tabela = Nothing
            Else
                lbl_FrPagto.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As System.Object, e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' The _FrPagto suffix marks this search as the payment-method lookup within the shared
            ' frm_PesqPadrao.
            frm_Nome = Me.Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Campo Frete"

    Private Sub txt_Frete_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Frete.GotFocus
        ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Frete.LostFocus
        SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Frete_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the freight code against TBL_FRETES with no active-flag filter and no dependence
    ''' on company or branch. A missing code cancels the event, while a blank or non-numeric one is
    ''' accepted and clears the label.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Dim Tabela As Recordset
        Dim Sql As String = ""
        Try
            If txt_Frete.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Frete.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Tabela = New ADODB.Recordset
                With Tabela
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Sql = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
                Sql = String.Empty

                If Tabela.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Frete.Text = Tabela.Fields("DS_FRETE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tabela.Close()

                Tabela = Nothing
            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(sender As System.Object, e As System.EventArgs) Handles btn_Frete.Click
        Try
            ' The _Frete suffix identifies this search, and an empty string is passed where the
            ' other searches give a form name.
            frm_Nome = Me.Name & "_Frete"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
