' Handles the lookup fields of the subgroup form for the retained INSS, IRRF and CSLL cost-centre
' and management-account codes, the classification box, and the sales CMedio cost-centre box. Each
' code box follows the same cycle: GotFocus and LostFocus pass it to ComFocus and SemFocus, and
' KeyPress filters typed characters through Funcoes. KeyDown turns the Cd_Campo_Pesq key into a
' click on the matching search button. Validating checks the typed code against the database
' through an ADODB recordset on the shared connection CnBanco, then fills the description label or
' marks the box on frm_Principal.ErrorProvider. Search buttons first store the form name plus a
' tax suffix in the shared frm_Nome, then open a search form through Centra_Pesquisa, and every
' handler that can fail reports through Trata_Erros instead of letting the exception leave the
' event.
Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The INSS cost-centre search opens the same frm_PesqCentro_Custos with the same arguments as
    ''' the IRRF and CSLL buttons, so the "_Inss_Retido" suffix written to frm_Nome is the only
    ''' value that tells the three calls apart.
    ''' </summary>
    Private Sub btn_Centro_Custo_Inss_Retido_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Inss_Retido.Click
        Try
            ' frm_Nome is shared state, so it must be set before Centra_Pesquisa runs; setting it
            ' afterwards would leave the previous search's value in place while the search form
            ' opens.
            frm_Nome = Me.Name & "_Inss_Retido"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            ' The report is the exception text plus a second line naming the running handler, e.g.
            ' "Natureza do Evento: btn_Centro_Custo_Inss_Retido_Click", so it identifies which of
            ' the many near-identical handlers failed.
            Call Trata_Erros(ex.Message & vbNewLine & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Inss_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Inss_Retido.GotFocus
        ' The account boxes pass 1 as the last ComFocus argument, where the cost-centre and
        ' classification boxes pass 0.
        Call ComFocus(Me, txt_Conta_Gerencial_Inss_Retido, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Inss_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Inss_Retido.LostFocus
        ' SemFocus receives 1 for every box in this file, whatever ComFocus was given on entry.
        Call SemFocus(Me, txt_Conta_Gerencial_Inss_Retido, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Inss_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Inss_Retido.KeyDown
        Try
            ' Only the key held in Cd_Campo_Pesq opens the search; any other key is left to normal
            ' TextBox handling.
            If e.KeyCode = Cd_Campo_Pesq Then
                ' Passing this KeyDown's sender and KeyEventArgs as the click arguments works
                ' because the button handler reads neither of them.
                Call btn_Conta_Gerencial_Inss_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Inss_Retido_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Inss_Retido.KeyPress
        ' Funcoes.Numeros receives the typed character's numeric code, e.g. 55 for "7", and the
        ' code it returns is converted back to a Char that replaces the key, so the whole
        ' filtering decision lives in Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Validating runs as focus leaves the box; setting e.Cancel keeps focus here until a known
    ''' code is entered or the text stops being numeric.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Inss_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Inss_Retido.Validating
        Try
            ' Text equal to txt_DescCampo skips every check and leaves the label and error icon as
            ' they were.
            If txt_Conta_Gerencial_Inss_Retido.Text <> txt_DescCampo Then
                ' Non-numeric text, including an empty box, goes to the Else branch, which clears
                ' the description and the icon without cancelling, so an empty field is accepted.
                If IsNumeric(txt_Conta_Gerencial_Inss_Retido.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                    ' DoEvents lets the status bar repaint with the waiting message before the
                    ' blocking query starts.
                    Application.DoEvents()
                    Dim rst As New ADODB.Recordset
                    With rst
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount below return the real row count;
                        ' ADO reports -1 for a server-side forward-only cursor, which would skip
                        ' the zero check and read Fields from an empty set.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    ' The typed code goes into the query as a bare number and the company comes
                    ' from Codigo_Empresa, so accounts of other companies are not found; e.g. text
                    ' "310" with company 1 gives WHERE CD_CONTA_GERENCIAL = 310 AND CD_EMPRESA =
                    ' 1.
                    Dim var_Sql As String = "SELECT DS_CONTA_GERENCIAL " & _
                                          "FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                                          "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Inss_Retido.Text & " AND " & _
                                                "CD_EMPRESA = " & Codigo_Empresa

                    ' Abrir_RecordSet receives the handler and form names with rst and the query,
                    ' and rst must come back open, since RecordCount and Fields are read right
                    ' after.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, var_Sql)

                    var_Sql = String.Empty
                    ' Zero rows means the code is unknown for this company: the box gets the icon
                    ' and message and focus stays here.
                    If rst.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Inss_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' If several rows matched, only the one under the cursor after opening,
                        ' the first, supplies the description.
                        lbl_Conta_Gerencial_Inss_Retido.Text = rst.Fields("DS_CONTA_GERENCIAL").Value
                        ' An empty message clears any icon left by an earlier failed attempt on
                        ' this box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on both the found and not-found paths,
                    ' so no cursor stays open between validations.
                    rst.Close()
                    rst = Nothing
                Else
                    lbl_Conta_Gerencial_Inss_Retido.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Inss_Retido, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Inss_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial_Inss_Retido.Click
        Try
            frm_Nome = Me.Name & "_Inss_Retido"
            ' The account search passes an empty second argument where the cost-centre searches
            ' pass "frm_Centro_Custos", while frm_Nome still carries the INSS suffix.
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Irrf_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Irrf_Retido.GotFocus
        ' The IRRF cost-centre box reuses the sales cost-centre hint text and passes 0 to
        ' ComFocus.
        Call ComFocus(Me, txt_Centro_Custo_Irrf_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub
    Private Sub txt_Centro_Custo_Irrf_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Irrf_Retido.LostFocus
        Call SemFocus(Me, txt_Centro_Custo_Irrf_Retido, 1)
    End Sub
    Private Sub txt_Centro_Custo_Irrf_Retido_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Irrf_Retido.KeyPress
        ' Same digit filter as the account boxes, through Funcoes.Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_Irrf_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Irrf_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Irrf_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the account validation, but the code is looked up in SEL_CUSTOS_CENTRO_CUSTOS
    ''' and the result goes to lbl_Centro_Custo_Irrf_Retido.
    ''' </summary>
    Private Sub txt_Centro_Custo_Irrf_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Irrf_Retido.Validating
        Try
            If txt_Centro_Custo_Irrf_Retido.Text <> txt_DescCampo Then
                If IsNumeric(txt_Centro_Custo_Irrf_Retido.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                    Application.DoEvents()
                    Dim rst As New ADODB.Recordset
                    With rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    ' Unlike the account lookups, this query also requires X_ATIVO = 1, so a cost
                    ' centre whose X_ATIVO is not 1 is rejected with the same message as an
                    ' unknown code; e.g. code 5 with company 2 gives WHERE CD_CENTRO_CUSTO = 5 AND
                    ' CD_EMPRESA = 2 AND X_ATIVO = 1.
                    Dim var_Sql As String = "SELECT DS_CENTRO_CUSTO " & _
                                            "FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                                            "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Irrf_Retido.Text & " AND " & _
                                                  "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                                                  "X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, var_Sql)

                    var_Sql = String.Empty
                    If rst.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Irrf_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps the user in the IRRF cost-centre box until a matching
                        ' active code is entered or the box is cleared.
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo_Irrf_Retido.Text = rst.Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rst.Close()
                    rst = Nothing
                Else
                    lbl_Centro_Custo_Irrf_Retido.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Irrf_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Centro_Custo_Irrf_Retido.Click
        Try
            ' Both IRRF search buttons write the same suffix, so frm_Nome identifies the tax
            ' group, while the chosen search form distinguishes cost centre from account.
            frm_Nome = Me.Name & "_Irrf_Retido"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Irrf_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial_Irrf_Retido, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Irrf_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial_Irrf_Retido, 1)
    End Sub
    ''' <summary>
    ''' The search key here calls the IRRF account button, not the cost-centre one above.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Irrf_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Irrf_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Irrf_Retido_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Conta_Gerencial_Irrf_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.Validating
        Try
            If txt_Conta_Gerencial_Irrf_Retido.Text <> txt_DescCampo Then
                If IsNumeric(txt_Conta_Gerencial_Irrf_Retido.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                    Application.DoEvents()
                    Dim rst As New ADODB.Recordset
                    With rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    ' The query matches the INSS account lookup and only the source box and target
                    ' label differ, so a change to the account rule has to be repeated in the
                    ' INSS, IRRF and CSLL copies.
                    Dim var_Sql As String = "SELECT DS_CONTA_GERENCIAL " & _
                                          "FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                                          "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Irrf_Retido.Text & " AND " & _
                                                "CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, var_Sql)

                    var_Sql = String.Empty
                    If rst.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Irrf_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Focus stays in the IRRF account box while the code has no row for this
                        ' company.
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial_Irrf_Retido.Text = rst.Fields("DS_CONTA_GERENCIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rst.Close()
                    rst = Nothing
                Else
                    lbl_Conta_Gerencial_Irrf_Retido.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Irrf_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial_Irrf_Retido.Click
        Try
            ' Same suffix as the IRRF cost-centre button, which pairs the two IRRF searches.
            frm_Nome = Me.Name & "_Irrf_Retido"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Csll_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Csll_Retido.GotFocus
        Call ComFocus(Me, txt_Centro_Custo_Csll_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub
    Private Sub txt_Centro_Custo_Csll_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Csll_Retido.LostFocus
        Call SemFocus(Me, txt_Centro_Custo_Csll_Retido, 1)
    End Sub
    Private Sub txt_Centro_Custo_Csll_Retido_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Csll_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_Csll_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Csll_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Csll_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' CSLL copy of the cost-centre validation; an accepted code changes only
    ''' lbl_Centro_Custo_Csll_Retido and the icon on this box.
    ''' </summary>
    Private Sub txt_Centro_Custo_Csll_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Csll_Retido.Validating
        Try
            If txt_Centro_Custo_Csll_Retido.Text <> txt_DescCampo Then
                If IsNumeric(txt_Centro_Custo_Csll_Retido.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                    Application.DoEvents()
                    Dim rst As New ADODB.Recordset
                    With rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    ' The active-flag and company filters match the IRRF cost-centre query, so a
                    ' code that works there also works here.
                    Dim var_Sql As String = "SELECT DS_CENTRO_CUSTO " & _
                                            "FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS " & _
                                            "WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Csll_Retido.Text & " AND " & _
                                                  "CD_EMPRESA = " & Codigo_Empresa & " AND " & _
                                                  "X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, var_Sql)

                    var_Sql = String.Empty
                    If rst.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Csll_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo_Csll_Retido.Text = rst.Fields("DS_CENTRO_CUSTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rst.Close()
                    rst = Nothing
                Else
                    lbl_Centro_Custo_Csll_Retido.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Centro_Custo_Csll_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Centro_Custo_Csll_Retido.Click
        Try
            ' The CSLL suffix separates this call from the otherwise identical INSS and IRRF
            ' cost-centre searches.
            frm_Nome = Me.Name & "_Csll_Retido"
            Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Csll_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Csll_Retido.GotFocus
        Call ComFocus(Me, txt_Conta_Gerencial_Csll_Retido, "Código da Conta Gerencial.", 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Csll_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Gerencial_Csll_Retido.LostFocus
        Call SemFocus(Me, txt_Conta_Gerencial_Csll_Retido, 1)
    End Sub
    Private Sub txt_Conta_Gerencial_Csll_Retido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Gerencial_Csll_Retido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Csll_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Gerencial_Csll_Retido_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Csll_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' CSLL copy of the account validation, with no active-flag filter, so any account row of the
    ''' company is accepted.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Csll_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Csll_Retido.Validating
        Try
            If txt_Conta_Gerencial_Csll_Retido.Text <> txt_DescCampo Then
                If IsNumeric(txt_Conta_Gerencial_Csll_Retido.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                    Application.DoEvents()
                    Dim rst As New ADODB.Recordset
                    With rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    Dim var_Sql As String = "SELECT DS_CONTA_GERENCIAL " & _
                                          "FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL " & _
                                          "WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Csll_Retido.Text & " AND " & _
                                                "CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst, var_Sql)

                    var_Sql = String.Empty
                    If rst.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Csll_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Focus stays in the CSLL account box until the code is found or the text
                        ' is no longer numeric.
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial_Csll_Retido.Text = rst.Fields("DS_CONTA_GERENCIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rst.Close()
                    rst = Nothing
                Else
                    lbl_Conta_Gerencial_Csll_Retido.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Gerencial_Csll_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial_Csll_Retido.Click
        Try
            ' Same CSLL suffix as the CSLL cost-centre button, so both CSLL searches report under
            ' one frm_Nome value.
            frm_Nome = Me.Name & "_Csll_Retido"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the goals detail form only for a subgroup already stored: txt_Codigo must be numeric
    ''' and at least one matching TBL_MATERIAIS_SUBGRUPO row must exist; otherwise the click does
    ''' nothing and shows no message.
    ''' </summary>
    Private Sub btn_Metas_Click(sender As Object, e As EventArgs)
        If IsNumeric(txt_Codigo.Text) Then
            ' E.g. code 12 is counted with the condition CD_SUBGRUPO = 12; a count of 0, as for a
            ' subgroup not yet saved, skips the detail form.
            If Busca_Count("TBL_MATERIAIS_SUBGRUPO", "CD_SUBGRUPO = " & txt_Codigo.Text) > 0 Then
                Call Centra_Detalhamento(frm_Materiais_SubGrupo_Metas, 3)
            End If
        End If
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.GotFocus
        ' The classification box has a hint and no search key or validation of its own.
        Call ComFocus(Me, txt_Classificacao, "Classificação.", 0)
    End Sub
    Private Sub txt_Classificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao, 1)
    End Sub
    Private Sub txt_Classificacao_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' Unlike the code boxes, this filter hands the Char itself and False to Funcoes.Letras and
        ' uses the Char it returns in place of the typed one.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Centro_Custo_Venda_CMedio_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Venda_CMedio.GotFocus
        ' The CMedio sales cost-centre box follows the same focus, filter and search-key pattern
        ' as the retained-tax cost centres.
        Call ComFocus(Me, txt_Centro_Custo_Venda_CMedio, "Código do Centro de Custos de Venda.", 0)
    End Sub
    Private Sub txt_Centro_Custo_Venda_CMedio_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Venda_CMedio.LostFocus
        Call SemFocus(Me, txt_Centro_Custo_Venda_CMedio, 1)
    End Sub
    Private Sub txt_Centro_Custo_Venda_CMedio_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Venda_CMedio.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Centro_Custo_Venda_CMedio_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Venda_CMedio.KeyDown
        Try
            ' The search key reuses btn_Centro_Custo_Venda_CMedio_Click, so the key and the button
            ' open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Venda_CMedio_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
