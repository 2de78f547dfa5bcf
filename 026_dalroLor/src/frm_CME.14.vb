' Event handlers for a form that check codes typed into text boxes against lookup sources and show
' the result on the main form's ErrorProvider and status bar. ANP operation codes are looked up in
' the first workbook in the "Tabelas Apoio" folder whose name starts with T011, read through Jet
' OLE DB. Company and PIS/COFINS codes are looked up through ADODB recordsets on CnBanco. Most
' fields follow the same chain: GotFocus calls ComFocus, KeyPress filters each character,
' LostFocus calls SemFocus, and Validating runs the lookup. A search button stores a caller name
' in the shared Variaveis.frm_Nome or Variaveis.frm_Chamou before opening its search form. Every
' caught exception goes to Trata_Erros, tagged with the current method name.
Imports System.IO
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the ANP operation code in column F6 of the workbook's Operação sheet and sets or
    ''' clears the error icon. It never sets e.Cancel, so focus can leave the box even when no row
    ''' matches, unlike the company and SPED lookups below.
    ''' </summary>
    Private Sub txt_Operacao_ANP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Operacao_ANP.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, no lookup runs and the error icon
            ' keeps whatever state it already had.
            If txt_Operacao_ANP.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Operacao_ANP.Text) <> "" Then
                Dim ds As New DataSet
                Dim ConsultaTPL As String
                Dim cnpl As String
                Dim dt As New BindingSource
                Dim tabANP As DataTable
                Dim rq As String
                Dim PlanFiles() As String
                Dim PlanLine As String
                Dim i As Integer
                Dim tb_anp As String

                ' The first condition drops rows whose ANPT011-SIMP column holds the header text
                ' 'Cod. Agente ANP'. The ? is a positional OleDb placeholder, bound by order to
                ' the single parameter added below, not by its name.
                ConsultaTPL = "([ANPT011-SIMP] <> 'Cod. Agente ANP') AND ([F6] = ?)"
                rq = "SELECT * FROM [Operação$] WHERE " & ConsultaTPL

                ' DoEvents lets the status bar repaint before the blocking folder scan and query.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                ' Starting from an empty string matters when the folder is empty: UBound is then
                ' -1, the loop body never runs, and the T011 test below fails and shows the
                ' message.
                PlanLine = ""
                ' Splitting on the full folder prefix and taking element 1 leaves the bare file
                ' name, so "...\Tabelas Apoio\T011x.xls" gives "T011x.xls". The loop stops at the
                ' first name, in GetFiles order, whose first four characters are T011. A missing
                ' folder makes GetFiles throw, and the Catch handles it.
                PlanFiles = Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio") 'Pasta com as planilhas
                For i = 0 To UBound(PlanFiles)
                    PlanLine = Split(PlanFiles(i).ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)
                    If Mid$(PlanLine, 1, 4) = "T011" Then
                        Exit For
                    End If
                Next i

                ' If nothing matched, PlanLine still holds the last file name scanned, so the
                ' prefix has to be tested again after the loop.
                If Mid$(PlanLine, 1, 4) <> "T011" Then
                    MsgBox("Tabela de Apoio ANP [Operações] não Encontrada!", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)
                    Exit Sub
                End If

                tb_anp = PlanLine

                ' Jet 4.0 with "Excel 8.0" opens the workbook as a database, and the sheet is
                ' addressed as the table [Operação$].
                cnpl = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & ("\Tabelas Apoio\") & tb_anp & ";Extended Properties=Excel 8.0;"
                Dim da As New OleDb.OleDbDataAdapter(rq, cnpl)
                da.SelectCommand.Parameters.AddWithValue("?", txt_Operacao_ANP.Text)
                ' The DataSet is new, so the filled table is the only one and is read back by
                ' index 0.
                da.Fill(ds, 0)
                dt.DataSource = ds
                tabANP = ds.Tables(0)
                ' Zero rows sets the "no record" message. A match passes an empty message, which
                ' clears any earlier icon on this box.
                If tabANP.Rows.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao_ANP, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao_ANP, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank code is accepted and clears any earlier error, so the field is optional.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao_ANP, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The plain form name in Variaveis.frm_Nome is what separates this button from the Não
    ''' Regulados button, which opens the same search form with a suffix appended.
    ''' </summary>
    Private Sub btn_Operacao_ANP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Operacao_ANP.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqANP_Operacoes, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Operacao_ANP_Nao_Regulados_GotFocus(sender As Object, e As EventArgs) Handles txt_Operacao_ANP_Nao_Regulados.GotFocus
        Call ComFocus(Me, txt_Operacao_ANP_Nao_Regulados, "Código de Operação para Não Regulados.", 0)
    End Sub

    Private Sub txt_Operacao_ANP_Nao_Regulados_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Operacao_ANP_Nao_Regulados.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Operacao_ANP_Nao_Regulados_LostFocus(sender As Object, e As EventArgs) Handles txt_Operacao_ANP_Nao_Regulados.LostFocus
        Call SemFocus(Me, txt_Operacao_ANP_Nao_Regulados, 1)
    End Sub

    ''' <summary>
    ''' Same lookup as the ANP operation field, against the same T011 workbook, sheet and column F6.
    ''' It differs only in which text box is read and marked. It also never sets e.Cancel.
    ''' </summary>
    Private Sub txt_Operacao_ANP_Nao_Regulados_Validating(sender As Object, e As CancelEventArgs) Handles txt_Operacao_ANP_Nao_Regulados.Validating
        Try
            ' Matching Variaveis.txt_DescCampo skips the lookup and leaves the current icon state
            ' as it is.
            If txt_Operacao_ANP_Nao_Regulados.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_Operacao_ANP_Nao_Regulados.Text) <> "" Then
                Dim ds As New DataSet
                Dim ConsultaTPL As String
                Dim cnpl As String
                Dim dt As New BindingSource
                Dim tabANP As DataTable
                Dim rq As String
                Dim PlanFiles() As String
                Dim PlanLine As String
                Dim i As Integer
                Dim tb_anp As String

                ConsultaTPL = "([ANPT011-SIMP] <> 'Cod. Agente ANP') AND ([F6] = ?)"
                rq = "SELECT * FROM [Operação$] WHERE " & ConsultaTPL

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                ' An empty folder leaves this empty string in place, so the T011 test below
                ' reports the workbook as missing.
                PlanLine = ""
                PlanFiles = Directory.GetFiles(My.Application.Info.DirectoryPath & "\Tabelas Apoio") 'Pasta com as planilhas
                For i = 0 To UBound(PlanFiles)
                    PlanLine = Split(PlanFiles(i).ToString, My.Application.Info.DirectoryPath & "\Tabelas Apoio\")(1)
                    If Mid$(PlanLine, 1, 4) = "T011" Then
                        Exit For
                    End If
                Next i

                If Mid$(PlanLine, 1, 4) <> "T011" Then
                    MsgBox("Tabela de Apoio ANP [Operações] não Encontrada!", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)
                    Exit Sub
                End If

                tb_anp = PlanLine

                cnpl = "Provider=Microsoft.Jet.OleDb.4.0;data source=" & My.Application.Info.DirectoryPath & ("\Tabelas Apoio\") & tb_anp & ";Extended Properties=Excel 8.0;"
                Dim da As New OleDb.OleDbDataAdapter(rq, cnpl)
                ' The single positional parameter fills the ? in the F6 condition with the text
                ' exactly as typed.
                da.SelectCommand.Parameters.AddWithValue("?", txt_Operacao_ANP_Nao_Regulados.Text)
                da.Fill(ds, 0)
                dt.DataSource = ds
                tabANP = ds.Tables(0)
                If tabANP.Rows.Count <= 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao_ANP_Nao_Regulados, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao_ANP_Nao_Regulados, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' A blank entry clears the icon, so this field is optional too.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Operacao_ANP_Nao_Regulados, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Operacao_ANP_Nao_Regulados_Click(sender As Object, e As EventArgs) Handles btn_Operacao_ANP_Nao_Regulados.Click
        Try
            ' The "_Nao_Regulado" suffix is the only difference from the ANP operation button.
            ' Both buttons open frm_PesqANP_Operacoes.
            Variaveis.frm_Nome = Me.Name & "_Nao_Regulado"
            Call Centra_Pesquisa(frm_PesqANP_Operacoes, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history search opens only when txt_Codigo holds a number. An empty or non-numeric
        ' code makes the click do nothing, with no message.
        If IsNumeric(Me.txt_Codigo.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_PrDiferimento_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDiferimento.GotFocus
        Call ComFocus(Me, Me.txt_PrDiferimento, "Percentual de Diferimento.", 0)
    End Sub

    ''' <summary>
    ''' One KeyPress handler serves six percentage boxes. It passes the text of Me.ActiveControl,
    ''' not of sender, to NumerosD, so it relies on the focused box being the one that receives the
    ''' key.
    ''' </summary>
    Private Sub txt_PrDiferimento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDiferimento.KeyPress, txt_PrCSLLProduto.KeyPress, txt_PrIRRFProduto.KeyPress, txtPercentualCreditoPresumido.KeyPress, _
        txtPercentualFuntel.KeyPress, txtPercentualFust.KeyPress
        ' The key is passed as its integer code, and NumerosD's result is turned back into the
        ' character that replaces it.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDiferimento_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDiferimento.LostFocus
        Call SemFocus(Me, Me.txt_PrDiferimento, 1)
    End Sub

    ''' <summary>
    ''' Leaving the field runs Formata_Campos unless the text equals Variaveis.txt_DescCampo.
    ''' Validation is never cancelled here.
    ''' </summary>
    Private Sub txt_PrDiferimento_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDiferimento.Validating
        Try
            If txt_PrDiferimento.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, Me.txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, Me.txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The key code goes through Numeros, and the result is converted back to a character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pressing the key whose code equals Variaveis.Cd_Campo_Pesq opens the company search, the
    ''' same as clicking its button.
    ''' </summary>
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Company validation has three outcomes. Empty text shows the required message, clears the
    ''' label and lets focus leave. Numeric text queries TBL_EMPRESAS, and no match sets e.Cancel so
    ''' focus stays in the box. Any other text clears the label and shows the required message
    ''' without cancelling.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Dim rs_Empresa As New ADODB.Recordset
        Try
            If txt_Empresa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Empresa.Text = ""
                Exit Sub
            End If

            If txt_Empresa.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim rq As String

                With rs_Empresa
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO RecordCount return the real row count instead
                    ' of -1, which the zero test below depends on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    rq = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Me.txt_Empresa.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Empresa, rq)

                    rq = String.Empty

                    ' Cancelling the validation keeps focus in the box until a matching code is
                    ' entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description is copied into the label next to the box. A null
                        ' DS_EMPRESA fails the conversion to text and goes to the Catch.
                        Me.lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed here on both branches. The Catch calls
                    ' Fechar_Recordset for the exception path.
                    .Close()
                End With
                rs_Empresa = Nothing
            Else
                Me.lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Fechar_Recordset(rs_Empresa)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' Unlike the other search buttons in this file, this one passes "frm_Empresa" as the
            ' second argument to Centra_Pesquisa.
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Credito_PisCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Credito_PisCofins.GotFocus
        Call ComFocus(Me, Me.txt_Tipo_Credito_PisCofins, "Código do CFOP para ECF.", 1)
    End Sub

    Private Sub txt_Tipo_Credito_PisCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Credito_PisCofins.LostFocus
        Call SemFocus(Me, Me.txt_Tipo_Credito_PisCofins, 1)
    End Sub

    ''' <summary>
    ''' The dot is let through untouched so that dotted SPED codes can be typed. Every other key
    ''' goes through Numeros.
    ''' </summary>
    Private Sub txt_Tipo_Credito_PisCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Credito_PisCofins.KeyPress
        If CStr(e.KeyChar) <> "." Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Tipo_Credito_PisCofins_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Credito_PisCofins.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key opens the SPED search for the credit field.
                Call btn_Tipo_Credito_PisCofins_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The credit-type code is looked up in SEL_SPED, accepting only codes whose first six
    ''' characters are 4.3.06, 4.3.07 or 4.3.09. The lookup runs only when IsNumeric accepts the
    ''' text. Otherwise the label and icon are cleared and focus may leave.
    ''' </summary>
    Private Sub txt_Tipo_Credito_PisCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Credito_PisCofins.Validating
        Dim rs_Consulta As New ADODB.Recordset
        Try
            If txt_Tipo_Credito_PisCofins.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tipo_Credito_PisCofins.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Crédito Pis/Cofins."
                Application.DoEvents()
                Dim ConsultaTPL As String
                ' The first condition excludes blank codes. SUBSTRING(...,1,6) compares the
                ' leading six characters, so a code beginning "4.3.07" passes the credit filter.
                ConsultaTPL = "(CD_TABELA_SPED <> '') AND (CD_TABELA_SPED = '" & txt_Tipo_Credito_PisCofins.Text & "')"
                'Apenas Compras (Entrada 4.3.0X)
                ConsultaTPL = ConsultaTPL & " AND (SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.06'" &
                                            " OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.07'" &
                                            " OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.09')"

                Dim rq As String

                With rs_Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' State 1 is adStateOpen. An open recordset is closed before Abrir_RecordSet
                    ' reuses the object.
                    If .State = 1 Then .Close()
                    rq = "SELECT DS_TABELA_SPED FROM DBO.SEL_SPED WHERE (" & ConsultaTPL & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Consulta, rq)
                    rq = String.Empty

                    ' No matching credit code cancels validation and keeps focus in the box. A
                    ' match fills the description label and clears the icon.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Credito_PisCofins, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Tipo_Credito_PisCofins.Text = .Fields("DS_TABELA_SPED").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Credito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs_Consulta = Nothing
            Else
                Me.lbl_Tipo_Credito_PisCofins.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Credito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' On an exception the recordset is released through Fechar_Recordset before the error
            ' is reported.
            Fechar_Recordset(rs_Consulta)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Credito_PisCofins_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Credito_PisCofins.Click
        Try
            ' The "_Tipo_Credito_Pis_Cofins" suffix separates the credit field from the debit
            ' field, because both open frm_PesqSPED.
            Variaveis.frm_Nome = Me.Name & "_Tipo_Credito_Pis_Cofins"
            Call Centra_Pesquisa(frm_PesqSPED, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_Debito_PisCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Debito_PisCofins.GotFocus
        Call ComFocus(Me, Me.txt_Tipo_Debito_PisCofins, "Código do CFOP para ECF.", 1)
    End Sub

    Private Sub txt_Tipo_Debito_PisCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Debito_PisCofins.LostFocus
        Call SemFocus(Me, Me.txt_Tipo_Debito_PisCofins, 1)
    End Sub

    Private Sub txt_Tipo_Debito_PisCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Debito_PisCofins.KeyPress
        If CStr(e.KeyChar) <> "." Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Tipo_Debito_PisCofins_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Debito_PisCofins.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tipo_Debito_PisCofins_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The debit lookup uses the same query as the credit lookup, but with the prefix test
    ''' reversed: a code beginning "4.3.06", "4.3.07" or "4.3.09" is rejected here and accepted by
    ''' the credit field.
    ''' </summary>
    Private Sub txt_Tipo_Debito_PisCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Debito_PisCofins.Validating
        Dim rs_Consulta As New ADODB.Recordset
        Try
            If txt_Tipo_Debito_PisCofins.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tipo_Debito_PisCofins.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Crédito Pis/Cofins."
                Application.DoEvents()
                Dim ConsultaTPL As String
                ' Blank codes are excluded first. The three <> tests joined by AND then rule out
                ' every credit prefix.
                ConsultaTPL = "(CD_TABELA_SPED <> '') AND (CD_TABELA_SPED = '" & txt_Tipo_Debito_PisCofins.Text & "')"
                'Apenas Saídas (Exceto Entrada 4.3.0X)
                ConsultaTPL = ConsultaTPL & " AND (SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.06'" &
                                            " AND SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.07'" &
                                            " AND SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.09')"

                Dim rq As String

                With rs_Consulta
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    rq = "SELECT DS_TABELA_SPED FROM DBO.SEL_SPED WHERE (" & ConsultaTPL & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs_Consulta, rq)
                    rq = String.Empty

                    ' No match cancels validation, so focus stays in the box. A match shows the
                    ' SEL_SPED description in the label.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Debito_PisCofins, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Tipo_Debito_PisCofins.Text = .Fields("DS_TABELA_SPED").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Debito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rs_Consulta = Nothing
            Else
                Me.lbl_Tipo_Debito_PisCofins.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Debito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' On an exception the recordset is released through Fechar_Recordset before the error
            ' is reported.
            Fechar_Recordset(rs_Consulta)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Debito_PisCofins_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Debito_PisCofins.Click
        Try
            ' This suffix is what tells the shared frm_PesqSPED search which field, credit or
            ' debit, started it.
            Variaveis.frm_Nome = Me.Name & "_Tipo_Debito_Pis_Cofins"
            Call Centra_Pesquisa(frm_PesqSPED, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Regra_Custo_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Custo_Final.GotFocus
        Call ComFocus(Me, txt_Regra_Custo_Final, "Regra para Cálculo do Custo Final.", 0)
    End Sub

    Private Sub txt_Regra_Custo_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_Custo_Final.KeyPress
        ' Each typed character is replaced by what Letras returns, called with False.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_Custo_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Custo_Final.LostFocus
        Call SemFocus(Me, txt_Regra_Custo_Final, 1)
    End Sub

    Private Sub btn_PesqRegra_Custo_Final_Click(sender As Object, e As EventArgs) Handles btn_PesqRegra_Custo_Final.Click
        ' The rule buttons store their caller in Variaveis.frm_Chamou rather than frm_Nome, and
        ' open frm_Regra through Centra_Pesquisa_Sem_Maximizar. The "_Regra_Custo_Final" suffix
        ' separates this button from the OBS NF rule button.
        Variaveis.frm_Chamou = Me.Name & "_Regra_Custo_Final"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub txt_Regra_OBS_NF_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_OBS_NF.GotFocus
        Call ComFocus(Me, Me.txt_Regra_OBS_NF, "Regra para Observação Emissão Nota Fiscal.", 0)
    End Sub

    Private Sub txt_Regra_OBS_NF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Regra_OBS_NF.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Regra_OBS_NF_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_OBS_NF.LostFocus
        Call SemFocus(Me, Me.txt_Regra_OBS_NF, 1)
    End Sub

    Private Sub btn_Regra_OBS_NF_Click(sender As Object, e As EventArgs) Handles btn_Regra_OBS_NF.Click
        ' The "_Regra_OBS_NF" suffix is the only difference from the cost-rule button. Both open
        ' the same frm_Regra form.
        Variaveis.frm_Chamou = Me.Name & "_Regra_OBS_NF"
        Call Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

End Class
