' Handles the per-field events of the service form's sections. For most code boxes, GotFocus and
' LostFocus hand off to Procedures.ComFocus and SemFocus, KeyPress filters typed characters, and
' the search key opens the matching lookup form. Validating checks the code against the database
' and fills the description label. The handlers share the Variaveis globals (frm_Nome, frm_Chamou,
' txt_DescCampo, Cd_Campo_Pesq, Codigo_Empresa) and the connection ConexaoBd.CnBanco. A code that
' is not found sets an error through frm_Principal.ErrorProvider and cancels validation. The NBS
' box instead derives a genre code from its first two digits and then refreshes its description
' through Get_NBS.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

#Region "ROTINAS PADRÕES FICHA CADASTRAL"

    ''' <summary>
    ''' Checks the typed management account code against TBL_CONTABIL_PLANO_CONTAS_GERENCIAL for the
    ''' current company and shows its description in lbl_Conta_Gerencial_Irrf_Retido. An unknown
    ''' code cancels validation, so focus stays in the box.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Irrf_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Irrf_Retido.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, validation ends here with no lookup,
            ' no label change and no error update.
            If txt_Conta_Gerencial_Irrf_Retido.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. Anything else, including an empty box, clears the
            ' label and the error and lets focus leave, so a blank code is accepted.
            If IsNumeric(txt_Conta_Gerencial_Irrf_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                ' DoEvents lets the status bar repaint the waiting message before the query blocks
                ' the UI thread.
                Application.DoEvents()

                Dim RecSetConta As New Recordset
                With RecSetConta
                    Dim strSql As String
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO's RecordCount report the real number of rows,
                    ' which the zero test below relies on; a server-side cursor can report -1
                    ' instead.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The code is appended unquoted, so only text that passed IsNumeric reaches
                    ' this line. For example, text 3101 with company 2 yields WHERE
                    ' CD_CONTA_GERENCIAL = 3101 AND CD_EMPRESA = 2.
                    strSql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Irrf_Retido.Text &
                        " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RecSetConta, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Irrf_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Setting Cancel keeps focus on the field until a code that exists is
                        ' typed or the text is made non-numeric.
                        e.Cancel = True
                    Else
                        ' Only the current (first) row is read, and its description replaces
                        ' whatever the label held before.
                        lbl_Conta_Gerencial_Irrf_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Closing the recordset releases its rows only; the shared ActiveConnection is
                    ' not closed by it.
                    .Close()
                End With
                RecSetConta = Nothing
            Else
                lbl_Conta_Gerencial_Irrf_Retido.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Irrf_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Errors go to Trata_Erros with the message, the method name and the form name; the
            ' catch itself neither sets a field error nor cancels validation.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the management-account search form with frm_Nome ending in _Irrf_Retido. The CSLL
    ''' account button opens the same search form with _Csll_Retido, so this suffix is what
    ''' separates the two callers.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Irrf_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial_Irrf_Retido.Click
        Try
            Variaveis.frm_Nome = Name & "_Irrf_Retido"
            Call Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The help text and the trailing number are passed through to the shared ComFocus routine as
    ''' given; LostFocus mirrors this with SemFocus.
    ''' </summary>
    Private Sub txt_Centro_Custo_Csll_Retido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Csll_Retido.GotFocus
        Call Procedures.ComFocus(Me, txt_Centro_Custo_Csll_Retido, "Código do Centro de Custos de Venda.", 0)
    End Sub

    Private Sub txt_Centro_Custo_Csll_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Centro_Custo_Csll_Retido.LostFocus
        Call Procedures.SemFocus(Me, txt_Centro_Custo_Csll_Retido, 1)
    End Sub

    Private Sub txt_Centro_Custo_Csll_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo_Csll_Retido.KeyPress
        ' Each keystroke is replaced by the character whose code Funcoes.Numeros returns, so
        ' whatever that routine returns for a key is what reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Centro_Custo_Csll_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo_Csll_Retido.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq runs the same handler as clicking
            ' the search button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Csll_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the account check, but against the cost-center view SEL_CUSTOS_CENTRO_CUSTOS.
    ''' </summary>
    Private Sub txt_Centro_Custo_Csll_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Csll_Retido.Validating
        Try
            If txt_Centro_Custo_Csll_Retido.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Centro_Custo_Csll_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim RecSetCusto As New Recordset
                With RecSetCusto
                    Dim strSql As String
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The X_ATIVO = 1 filter makes an inactive cost center return no row, so it is
                    ' rejected with the same message as a code that does not exist.
                    strSql = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Csll_Retido.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1"
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RecSetCusto, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Csll_Retido, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo_Csll_Retido.Text = .Fields("DS_CENTRO_CUSTO").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RecSetCusto = Nothing
            Else
                lbl_Centro_Custo_Csll_Retido.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome with the _Csll_Retido suffix before opening frm_PesqCentro_Custos. The second
    ''' argument names frm_Centro_Custos, while the account searches pass an empty string.
    ''' </summary>
    Private Sub btn_Centro_Custo_Csll_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Centro_Custo_Csll_Retido.Click
        Try
            Variaveis.frm_Nome = Name & "_Csll_Retido"
            Call Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Csll_Retido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Csll_Retido.GotFocus
        Call Procedures.ComFocus(Me, txt_Conta_Gerencial_Csll_Retido, "Código da Conta Gerencial.", 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Csll_Retido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Conta_Gerencial_Csll_Retido.LostFocus
        Call Procedures.SemFocus(Me, txt_Conta_Gerencial_Csll_Retido, 1)
    End Sub

    Private Sub txt_Conta_Gerencial_Csll_Retido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial_Csll_Retido.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Conta_Gerencial_Csll_Retido_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_Csll_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial_Csll_Retido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Identical to the IRRF account check except for the controls it reads and writes. A change to
    ''' the query or the error handling in one should be mirrored in the other.
    ''' </summary>
    Private Sub txt_Conta_Gerencial_Csll_Retido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial_Csll_Retido.Validating
        Try
            If txt_Conta_Gerencial_Csll_Retido.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Gerencial_Csll_Retido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial Saída."
                Application.DoEvents()

                Dim RecSetConta As New Recordset
                With RecSetConta
                    Dim strSql As String
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    strSql = "SELECT DS_CONTA_GERENCIAL FROM DBO.TBL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial_Csll_Retido.Text &
                        " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa
                    Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RecSetConta, strSql)
                    strSql = String.Empty
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Csll_Retido, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_Gerencial_Csll_Retido.Text = .Fields("DS_CONTA_GERENCIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RecSetConta = Nothing
            Else
                lbl_Conta_Gerencial_Csll_Retido.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial_Csll_Retido, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same _Csll_Retido suffix as the cost-center button, so the two CSLL searches differ
    ''' only in the search form they open.
    ''' </summary>
    Private Sub btn_Conta_Gerencial_Csll_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial_Csll_Retido.Click
        Try
            Variaveis.frm_Nome = Name & "_Csll_Retido"
            Call Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "ROTINAS PADRÕES FICHA DETALHAMENTO 3"

    ''' <summary>
    ''' Opens the ISS rate-per-branch detail only for a record already saved: txt_Codigo must be
    ''' numeric and match a CD_MATERIAL row in TBL_MATERIAIS. Otherwise the click does nothing and
    ''' shows no message.
    ''' </summary>
    Private Sub btn_Aliquota_ISS_Filial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Aliquota_ISS_Filial.Click
        If IsNumeric(txt_Codigo.Text) Then
            If Funcoes.Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                Variaveis.frm_Nome = Name
                Call Procedures.Centra_Detalhamento(frm_Servicos_Aliquota_ISS_Filial, 3)
            End If
        End If
    End Sub

#End Region

#Region "ROTINAS PADRÕES FICHA DADOS FISCAIS"

    Private Sub txt_NrAliquota_Tributo_NF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrAliquota_Tributo_NF.GotFocus
        Call Procedures.ComFocus(Me, txt_NrAliquota_Tributo_NF, "Estoque Mínimo.", 0)
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAliquota_Tributo_NF.KeyPress
        ' NumerosD also receives the active control's current text, so its result for a key can
        ' depend on what is already in the box.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrAliquota_Tributo_NF.LostFocus
        Call Procedures.SemFocus(Me, txt_NrAliquota_Tributo_NF, 1)
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAliquota_Tributo_NF.Validating
        Try
            If txt_NrAliquota_Tributo_NF.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Apart from the placeholder check, every validation of either rate box reruns
            ' Formata_Campos, and validation is never cancelled here.
            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.GotFocus
        Call Procedures.ComFocus(Me, txt_NrAliquota_Tributo_NF_Importacao, "Estoque Máximo.", 0)
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.LostFocus
        Call Procedures.SemFocus(Me, txt_NrAliquota_Tributo_NF_Importacao, 1)
    End Sub

    Private Sub txt_NrAliquota_Tributo_NF_Importacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrAliquota_Tributo_NF_Importacao.Validating
        Try
            If txt_NrAliquota_Tributo_NF_Importacao.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The search key on the NBS box takes the same path as the NBS button, including the
    ''' description refresh that follows the lookup.
    ''' </summary>
    Private Sub txt_NBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NBS.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_NBS_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NBS_GotFocus(sender As Object, e As EventArgs) Handles txt_NBS.GotFocus
        Call Procedures.ComFocus(Me, txt_NBS, "Código NBS - Nomeclatura Comum do Mercosul.", 0)
    End Sub
    Private Sub txt_NBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NBS.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NBS_LostFocus(sender As Object, e As EventArgs) Handles txt_NBS.LostFocus
        Call Procedures.SemFocus(Me, txt_NBS, 1)
    End Sub

    ''' <summary>
    ''' Derives the genre from the NBS code's first two digits when the code is numeric, then always
    ''' refreshes the NBS description. This handler never sets e.Cancel, so focus always leaves the
    ''' NBS box.
    ''' </summary>
    Private Sub txt_NBS_Validating(sender As Object, e As CancelEventArgs) Handles txt_NBS.Validating
        Try
            If txt_NBS.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_NBS.Text) Then
                ' A numeric NBS clears the error on txt_NBS before the genre lookup; non-numeric
                ' text leaves any earlier error icon in place.
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NBS, "", ErrorIconAlignment.MiddleLeft)
                If IsNumeric(txt_NBS.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gênero."
                    Application.DoEvents()

                    Dim s_Genero As String = ""

                    ' Prefixes 03 to 09 go through CDbl, which drops the leading zero: NBS
                    ' 05012345 gives CD_GENERO = '5'. Other prefixes are used as text, so 01 stays
                    ' '01' and 12 stays '12'.
                    Select Case Mid(txt_NBS.Text, 1, 2)
                        Case "03", "04", "05", "06", "07", "08", "09"
                            s_Genero = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_GENERO", "TBL_MATERIAIS_GENERO", "CD_GENERO = '" & CDbl(Mid(txt_NBS.Text, 1, 2)) & "'", "", "")
                        Case Else
                            s_Genero = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_GENERO", "TBL_MATERIAIS_GENERO", "CD_GENERO = '" & Mid(txt_NBS.Text, 1, 2) & "'", "", "")
                    End Select

                    ' Only a found genre updates txt_Genero and lbl_Genero. When none is found,
                    ' both keep their previous values and no error is shown.
                    If Trim(s_Genero) <> "" Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "", ErrorIconAlignment.MiddleLeft)
                        Select Case Mid(txt_NBS.Text, 1, 2)
                            Case "03", "04", "05", "06", "07", "08", "09"
                                ' The same prefix rule as the query is applied, so the stored
                                ' genre code matches the one searched; for example, prefix 07 is
                                ' written as 7.
                                txt_Genero.Text = CDbl(Mid(txt_NBS.Text, 1, 2))
                            Case Else
                                txt_Genero.Text = Mid(txt_NBS.Text, 1, 2)
                        End Select
                        lbl_Genero.Text = s_Genero
                    End If
                End If
            End If

            ' Runs for numeric and non-numeric codes alike. Get_NBS clears lbl_NBS and stops on
            ' blank text.
            Call Get_NBS()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_NBS_Click(sender As Object, e As EventArgs) Handles btn_NBS.Click
        Try
            Variaveis.frm_Nome = Name
            Call Procedures.Centra_Pesquisa(frm_PesqMateriais_NBS, "", False, False)
            ' Get_NBS runs as soon as Centra_Pesquisa returns, so the label reflects whatever
            ' txt_NBS holds at that moment.
            Call Get_NBS()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills lbl_NBS with the TBL_MATERIAIS_NBS description of the code in txt_NBS, followed by its
    ''' NR_ALIQUOTA_TRIBUTOS_NF rate.
    ''' </summary>
    Private Sub Get_NBS()

        Try
            ' The label is cleared first, so a blank box, a missing code or an exception leaves it
            ' empty rather than showing the previous code's text.
            lbl_NBS.Text = ""

            If Trim(txt_NBS.Text) = "" Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando NBS."
            Application.DoEvents()

            Dim RecSet As New Recordset
            With RecSet
                Dim strSql As String = ""
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Single quotes are doubled before the code goes inside the quoted literal, so
                ' text a'b becomes NR_NBS = 'a''b'. The match is on the text exactly as typed,
                ' without the numeric check used for genre.
                strSql = "SELECT DS_NBS, NR_ALIQUOTA_TRIBUTOS_NF, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO FROM DBO.TBL_MATERIAIS_NBS WHERE NR_NBS = '" & Replace(txt_NBS.Text, "'", "''") & "'"
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, RecSet, strSql)
                strSql = String.Empty
                If .RecordCount > 0 Then
                    ' A null description leaves the label empty even when the row exists.
                    If Not IsDBNull(.Fields("DS_NBS").Value) Then
                        ' The description is cut to its first 100 characters before the rate
                        ' bracket is appended. For example, a 150-character description with rate
                        ' 13.45 shows its first 100 characters followed by [ % TRIB. LEI
                        ' TRANSPARÊNCIA: 13.45 ].
                        lbl_NBS.Text = Mid(.Fields("DS_NBS").Value, 1, 100) & " [ % TRIB. LEI TRANSPARÊNCIA: " & .Fields("NR_ALIQUOTA_TRIBUTOS_NF").Value & " ]"
                    Else
                        lbl_NBS.Text = ""
                    End If
                Else
                    lbl_NBS.Text = ""
                End If

                .Close()
            End With
            RecSet = Nothing

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#End Region

#Region "ROTINAS PADRÕES FICHA REGRA DE TRIBUTAÇÃO"

    Private Sub txt_Regra_Valor_Pis_Retido_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Valor_Pis_Retido.GotFocus
        Call Procedures.ComFocus(Me, txt_Regra_Valor_Pis_Retido, "Regra para Valor do Pis Retido.", 0)
    End Sub

    Private Sub txt_Regra_Valor_Pis_Retido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regra_Valor_Pis_Retido.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Valor_Pis_Retido_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Regra_Valor_Pis_Retido.LostFocus
        Call Procedures.SemFocus(Me, txt_Regra_Valor_Pis_Retido, 1)
    End Sub

    ''' <summary>
    ''' Sets Variaveis.frm_Chamou rather than frm_Nome, with the suffix _Regra_Valor_PIS_Retido,
    ''' then opens frm_Regra through the non-maximizing search routine.
    ''' </summary>
    Private Sub btn_Regra_Valor_Pis_Retido_Click(sender As System.Object, e As System.EventArgs) Handles btn_Regra_Valor_Pis_Retido.Click
        Variaveis.frm_Chamou = Name & "_Regra_Valor_PIS_Retido"
        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    ''' <summary>
    ''' The COFINS rule box uses the same focus help and Letras key filter as the PIS rule box.
    ''' </summary>
    Private Sub txt_Regra_Valor_Cofins_Retido_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_Cofins_Retido.GotFocus
        Call Procedures.ComFocus(Me, txt_Regra_Valor_Cofins_Retido, "Regra para Valor do Cofins Retido.", 0)
    End Sub

    Private Sub txt_Regra_Valor_Cofins_Retido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Valor_Cofins_Retido.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Valor_Cofins_Retido_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Valor_Cofins_Retido.LostFocus
        Call Procedures.SemFocus(Me, txt_Regra_Valor_Cofins_Retido, 1)
    End Sub

#End Region

End Class
