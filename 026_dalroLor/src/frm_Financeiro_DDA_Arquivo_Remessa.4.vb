' Handles a Windows Forms screen that collects filters for a DDA remittance file and supports
' building it. Field events check company-scoped Convênio and Carteira codes against the database,
' filter keystrokes, and keep the document-number and value ranges consistent. A lookup puts the
' description in a label when it finds a row; when no active row matches, it sets an ErrorProvider
' message and cancels validation. Helper functions read the layout (500 or 240) and the bank
' number, either from a typed checking account or through the carteira's DDA account, map bank
' codes to support status and file names, write text to disk, and list temp-table rows whose
' barcode or payment line fails checks. Most handlers send exceptions to Trata_Erros with the
' current method name appended.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports nMivorio.ServicosBancarios
Imports dalroLor_DDA.Utilidades

Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region " Chamadas do EShow "

    ''' <summary>
    ''' Compares the range bounds as Doubles after Formata_Campos has reformatted the fields. A
    ''' failed CDbl conversion lands in the Catch. An inverted range only sets a message on the
    ''' final field and leaves e.Cancel alone, so focus can still leave.
    ''' </summary>
    Private Sub txt_VlFinal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlFinal.Validating
        Try

            Call Formata_Campos()

            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Both error icons are cleared on success, because the inverted-range message may
                ' have been left on either field earlier.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Inicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.GotFocus
        Call ComFocus(Me, txt_NrDocumento_Inicial, "Número do Documento Inicial.", 0)
    End Sub

    Private Sub txt_NrDocumento_Inicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Inicial.KeyPress
        ' Replaces the typed character with the one Funcoes.NumerosP maps its code to. The
        ' document-number fields use NumerosP, while Convênio and Carteira use Numeros.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Inicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Inicial.LostFocus
        Call SemFocus(Me, txt_NrDocumento_Inicial, 1)
    End Sub

    Private Sub txt_NrDocumento_Final_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.GotFocus
        Try

            Call ComFocus(Me, txt_NrDocumento_Final, "Número do Documento Final.", 0)

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Final_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDocumento_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_Final_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDocumento_Final.LostFocus
        Try

            Call SemFocus(Me, txt_NrDocumento_Final, 1)

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Botões de Comando "

    ''' <summary>
    ''' Loads the form settings and formats fields, then fills company and branch from the session
    ''' codes and runs their Validating handlers directly so their descriptions appear as if the
    ''' user had typed them.
    ''' </summary>
    Private Sub frm_Financeiro_Boletos_Arquivo_Remessa_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' A fresh CancelEventArgs is passed to both direct Validating calls, and its Cancel flag
        ' is never read afterwards, so a failed lookup here does not stop the form from opening.
        Dim e1 As New System.ComponentModel.CancelEventArgs

        Try
            Call Carrega_Configuracoes_Formulario(Me)

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

        ' These assignments run after the Try block, so an exception from them is not routed to
        ' Trata_Erros.
        txt_Empresa.Text = Codigo_Empresa
        Call txt_Empresa_Validating(Me, e1)
        ' Each Validating handler exits early when the field text equals txt_DescCampo. Clearing
        ' it after each forced call keeps a leftover value from suppressing the next lookup.
        txt_DescCampo = ""

        txt_Filial.Text = Codigo_Filial
        Call txt_Filial_Validating(Me, e1)
        txt_DescCampo = ""

    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Simulates the configured search key, so clicking the button takes the same path as
            ' pressing the key that Busca_Descricao_Tecla maps Cd_Pesquisar to.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Same keystroke-forwarding approach as the search button, using the key mapped from
            ' Cd_Sair.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try

            ' Formata_Campos runs after Type_Cast so the fields are reformatted after it has acted
            ' on the whole form.
            Call Type_Cast(Me)
            Call Formata_Campos()

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Arquivo "

    Private Sub txt_NrDocumento_Inicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumento_Inicial.Validating
        Try

            ' Copies the start number into the end number, so leaving the first field sets the
            ' range to a single document until the user edits the final field.
            txt_NrDocumento_Final.Text = txt_NrDocumento_Inicial.Text

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Convenio "

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.GotFocus
        Call ComFocus(Me, txt_Convenio, "Código do Convênio.", 0)
    End Sub

    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.LostFocus
        Call SemFocus(Me, txt_Convenio, 1)
    End Sub

    Private Sub txt_Convenio_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Convenio.KeyDown
        Try

            ' The KeyEventArgs is passed on as plain EventArgs, so the Cd_Campo_Pesq key opens the
            ' same Convênio search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Convenio_Click(sender, e)

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Accepts an empty field by clearing the label. It skips the query when the text matches
    ''' txt_DescCampo, and it clears the label without an error for non-numeric text. Only a numeric
    ''' code with no active row for Codigo_Empresa keeps the focus, through e.Cancel.
    ''' </summary>
    Private Sub txt_Convenio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating
        Dim CnTabela As New ADODB.Recordset
        Dim Sql As String

        Try
            If txt_Convenio.Text = "" Then
                lbl_Convenio.Text = ""
                Exit Sub
            End If

            If txt_Convenio.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Convenio.Text) Then

                With CnTabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The numeric code and the company code are concatenated straight into the
                    ' SQL. Three columns are selected, but only DS_CONVENIO is used below.
                    Sql = "SELECT DS_CONVENIO, NR_NOSSO_NUMERO_INI, NR_TIPO_BOLETO FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = " & txt_Convenio.Text & " " &
                          "AND (CD_EMPRESA_CONTA_CORRENTE = " & Codigo_Empresa & ") AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, CnTabela, Sql)
                    Sql = String.Empty

                    ' RecordCount is meaningful here because the cursor location is set to
                    ' client-side before the recordset is opened.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Convenio.Text = .Fields("DS_CONVENIO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                ' On the success path the variable is already Nothing when Finally runs, so
                ' Fechar_Recordset receives Nothing. After an exception it receives the
                ' still-assigned recordset.
                CnTabela = Nothing
            Else
                lbl_Convenio.Text = ""
            End If

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            Call Fechar_Recordset(CnTabela)
        End Try
    End Sub

    Private Sub btn_Convenio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Convenio.Click
        Try

            ' frm_Nome is set before Centra_Pesquisa opens the search form. The Convênio search
            ' gets the plain form name, while the Carteira search gets a "_Carteira" suffix, so
            ' the two can be told apart by this value.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenios", False, False)

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region " Carteira "
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' There is no separate empty-text branch. An empty string fails IsNumeric and falls into the
    ''' Else, which clears the label and the error icon and lets focus leave.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Dim CnTabela As New ADODB.Recordset
        Dim Sql As String

        Try

            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) Then
                ' DoEvents lets the status bar repaint before the synchronous query blocks the UI
                ' thread. The status text is not reset afterwards in this handler.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                With CnTabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' When validarFiliaisCarteiraPagamento is set, the SQL comes from
                    ' ValidarFiliaisCarteira, with the text parsed by CInt. Otherwise a plain
                    ' active-carteira query by code is used. Either query must return a
                    ' DS_CARTEIRA column for the label assignment below.
                    If validarFiliaisCarteiraPagamento Then
                        Sql = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, CnTabela, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                CnTabela = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try

            ' The "_Carteira" suffix distinguishes this search from the Convênio one, which sets
            ' frm_Nome to the bare form name.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "DDA: Direcionador de banco"

    ''' <summary>
    ''' Returns True only for the constants CODIGO_BANCO_BRASIL and CODIGO_BANCO_ITAU and the
    ''' literal codes "237", "399", "041" and "104". The match is an exact string comparison, so
    ''' "41" without the leading zero is rejected.
    ''' </summary>
    Private Function BancosDisponiveis(_nrBanco As String) As Boolean
        Dim _bancoDisponivel As Boolean = False

        Select Case _nrBanco
            Case CODIGO_BANCO_BRASIL, "237", CODIGO_BANCO_ITAU, "399", "041", "104"
                _bancoDisponivel = True
            Case Else
                _bancoDisponivel = False
        End Select

        Return _bancoDisponivel
    End Function

    ''' <summary>
    ''' Builds the remittance file name from the current time. For example, "yyyyMMddHHmmss" gives
    ''' 14 digits, so the CODIGO_BANCO_BRASIL case yields PAGBB followed by 14 digits and ".REM".
    ''' Codes that BancosDisponiveis accepts but that have no case here, "041" and "104", reach Case
    ''' Else and throw.
    ''' </summary>
    Private Function setNomeArquivo(_nrBanco As String) As String
        Dim SalvarComo As String = String.Empty
        Select Case _nrBanco
            Case CODIGO_BANCO_BRASIL
                SalvarComo = "PAGBB" & Format(Date.Now, "yyyyMMddHHmmss") & ".REM"
            Case "237"
                ' "ddMMHs" gives a two-digit day and month followed by an unpadded hour and
                ' second, so hour 9 and second 4 add "94", and names can differ in length across
                ' the day.
                SalvarComo = "CB" & Format(Date.Now, "ddMMHs") & ".REM"
            Case CODIGO_BANCO_ITAU
                ' This case uses only the date, so two files generated on the same day get the
                ' same name.
                SalvarComo = Format(Date.Now, "ddMMyyyy") & ".REM"
            Case "399"
                SalvarComo = "PAGHSBC" & Format(Date.Now, "yyyyMMddHHmmss") & ".REM"
            Case Else
                Throw New Exception("Função não implementada.")
        End Select

        Return SalvarComo
    End Function

#End Region

    ''' <summary>
    ''' Joins folder and file name with exactly one backslash. For example, "C:\Rem\" and "\A.REM"
    ''' give "C:\Rem\A.REM". It creates the folder if missing, writes the whole content in ASCII,
    ''' and closes the writer before returning it.
    ''' </summary>
    Private Function CriarArquivo(ByVal Pasta As String, ByVal Salvar As String, ByVal Conteudo As String) As StreamWriter
        Dim _caminho As String
        ' StreamWriter.Null is what gets returned when the StreamWriter constructor itself fails.
        Dim _Arquivo_Temp As StreamWriter = StreamWriter.Null

        _caminho = Pasta.TrimEnd("\"c) & "\" & Salvar.TrimStart("\"c)
        Try
            If IO.Directory.Exists(Pasta) = False Then
                IO.Directory.CreateDirectory(Pasta)
            End If

            Try
                If IO.File.Exists(Salvar) Then
                    IO.File.Delete(_caminho)
                End If

                ' Passing False for append means an existing file is overwritten. Encoding.ASCII
                ' replaces characters outside ASCII, such as accented letters, with "?".
                _Arquivo_Temp = New IO.StreamWriter(_caminho, False, System.Text.Encoding.ASCII)
                _Arquivo_Temp.Write(Conteudo)
                _Arquivo_Temp.Close()

            Catch ex As Exception
                ' A write or creation failure is shown in a message box here, while directory
                ' errors reach the outer Catch and go to Trata_Erros.
                MsgBox("Erro na criação do arquivo " & _caminho & ".", MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Critical, My.Application.Info.Title)
            End Try

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try


        Return _Arquivo_Temp
    End Function

#Region " rotinas a serem implementadas "

    ''' <summary>
    ''' Scans the current user's temp remittance rows flagged X_GEROU_DDA = 1 and returns every
    ''' barcode error message followed by every payment-line error message. The result is an empty
    ''' string when nothing fails, and it holds whatever had accumulated if an exception stops the
    ''' scan.
    ''' </summary>
    Public Function Checa_Codigos_Barra_Linha_Digitavel() As String
        Dim i As Integer

        Dim _dsErroExcecao_Linha_Digitavel As String = ""
        Dim _dsErroExcecao_Codigo_Barras As String = ""

        Dim _dsCodigoBarras As String = ""
        Dim _dsLinhaDigitavel As String = ""

        Dim objUtil As New clsUtils

        Dim CnTemp As New ADODB.Recordset
        Dim Sql As String = ""

        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo de Remessa."
            Application.DoEvents()

            With CnTemp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Codigo_Usuario scopes the scan to rows this user staged, so concurrent users do
                ' not see each other's errors.
                Sql = "SELECT * FROM DBO.TMP_FINANCEIRO_DDA_REMESSA WHERE (CD_USUARIO = " & Codigo_Usuario & ") AND X_GEROU_DDA = 1"
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, CnTemp, Sql)
                Sql = String.Empty

                i = .RecordCount

                If .RecordCount > 0 Then
                    'trecho de verificação.
                    Do While Not .EOF
                        'Checar se DS_CODIGO_BARRA está preenchido. Se não, contiunuar processmento pela linha digitável - depois de processar todos.
                        If Not IsDBNull(.Fields("DS_CODIGO_BARRA").Value) Then
                            _dsCodigoBarras = .Fields("DS_CODIGO_BARRA").Value
                            ' A barcode must be exactly 44 digits, for example 44 numerals with no
                            ' spaces or dots. A 47-digit formatted line stored in this column is
                            ' reported as invalid.
                            Dim _codigoDeBarras As New Regex("(^[0-9]{44}$)")

                            If Not _codigoDeBarras.IsMatch(_dsCodigoBarras) Then
                                _dsErroExcecao_Codigo_Barras += "Lançamento Nr:. " & .Fields("CD_LANCAMENTO").Value & ", Parcela:. " & .Fields("NR_PARCELA").Value & " está com o Código de Barras inválido." & vbCrLf
                            End If
                        ElseIf Not IsDBNull(.Fields("DS_LINHA_DIGITAVEL").Value) Then
                            _dsLinhaDigitavel = .Fields("DS_LINHA_DIGITAVEL").Value
                            ' A payment line is reported only when all three hold:
                            ' ValidarLinhaDigitavel rejects it, it does not start with "8", and
                            ' DS_FORMA_PAGAMENTO_DDA is neither "35" nor "11". A NULL payment
                            ' form counts as neither, and an empty value does not start with
                            ' "8".
                            If (Not Me.ValidarLinhaDigitavel(_dsLinhaDigitavel) = True AndAlso Not _dsLinhaDigitavel.StartsWith("8", StringComparison.Ordinal)) AndAlso (IsDBNull(CnTemp.Fields("DS_FORMA_PAGAMENTO_DDA").Value) OrElse (CnTemp.Fields("DS_FORMA_PAGAMENTO_DDA").Value <> "35" AndAlso CnTemp.Fields("DS_FORMA_PAGAMENTO_DDA").Value <> "11")) Then
                                _dsErroExcecao_Linha_Digitavel += "Lançamento Nr:. " & .Fields("CD_LANCAMENTO").Value & ", Parcela:. " & .Fields("NR_PARCELA").Value & " está com a Linha Digitável inválida." & vbCrLf
                            End If
                        End If
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            CnTemp = Nothing

        Catch ex As Exception : Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

        Return _dsErroExcecao_Codigo_Barras + _dsErroExcecao_Linha_Digitavel
    End Function

    Private Function ObterLayoutDdaPorContaCorrente() As String
        Dim _arquivo_layout As Object

        Dim _stringSql = New StringBuilder()

        _stringSql.AppendLine("SELECT NR_LAYOUT_DDA ")
        _stringSql.AppendLine("FROM TBL_FINANCEIRO_CONTA_CORRENTE CONTA")
        ' Long.Parse throws on empty or non-numeric text, and there is no Try here, so the
        ' exception reaches the caller.
        _stringSql.AppendLine($"WHERE CD_CONTA_CORRENTE = {Long.Parse(txtContaCorrente.Text)}")

        Dim repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim layout = repositorio.BuscarPorQuery(Of String)(_stringSql.ToString())
        ' A layout of "500", an empty string or Nothing (VB string equality treats Nothing as "")
        ' becomes 500, and any other value becomes 240. The Integer is returned through the String
        ' return type as "500" or "240".
        If (layout = "500" Or layout = "") Then
            _arquivo_layout = 500
        Else
            _arquivo_layout = 240
        End If

        Return _arquivo_layout
    End Function

    ''' <summary>
    ''' Same 500/240 mapping as the checking-account version, but the account is reached through the
    ''' carteira's CD_CONTA_CORRENTE_DDA link. A carteira without that link gets no row and so falls
    ''' into the 500 branch.
    ''' </summary>
    Private Function ObterLayoutDdaPorCarteira() As String
        Dim _arquivo_layout As Object

        Dim _stringSql = New StringBuilder()

        _stringSql.AppendLine("SELECT NR_LAYOUT_DDA ")
        _stringSql.AppendLine("	FROM TBL_FINANCEIRO_CARTEIRA CARTEIRA")
        _stringSql.AppendLine("JOIN TBL_FINANCEIRO_CONTA_CORRENTE CONTA")
        _stringSql.AppendLine("	ON CONTA.CD_CONTA_CORRENTE = CARTEIRA.CD_CONTA_CORRENTE_DDA")
        _stringSql.AppendLine($"WHERE CD_CARTEIRA = {Long.Parse(Me.txt_Carteira.Text)}")

        Dim repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim layout = repositorio.BuscarPorQuery(Of String)(_stringSql.ToString())
        If (layout = "500" Or layout = "") Then
            _arquivo_layout = 500
        Else
            _arquivo_layout = 240
        End If

        Return _arquivo_layout
    End Function

    ''' <summary>
    ''' Returns NR_BANCO for the typed checking account exactly as BuscarPorQuery gives it, with no
    ''' defaulting. Long.Parse errors propagate to the caller.
    ''' </summary>
    Private Function ObterNumeroBacenPorContaCorrente() As String
        Dim _stringSql = New StringBuilder()

        _stringSql.AppendLine("SELECT NR_BANCO ")
        _stringSql.AppendLine("FROM SEL_FINANCEIRO_CONTA_CORRENTE  ")
        _stringSql.AppendLine($"WHERE CD_CONTA_CORRENTE = {Long.Parse(txtContaCorrente.Text)} ")

        Dim repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim nrBacen = repositorio.BuscarPorQuery(Of String)(_stringSql.ToString())
        Return nrBacen
    End Function

    ''' <summary>
    ''' Follows carteira, then its DDA checking account, then the BACEN table by CD_BACEN to read
    ''' NR_BANCO, so a carteira whose account has no matching BACEN row returns no bank number.
    ''' </summary>
    Private Function ObterNumeroBacenPorCarteira() As String
        Dim _stringSql = New StringBuilder()

        _stringSql.AppendLine("SELECT NR_BANCO ")
        _stringSql.AppendLine("	FROM TBL_FINANCEIRO_CARTEIRA CARTEIRA")
        _stringSql.AppendLine("JOIN TBL_FINANCEIRO_CONTA_CORRENTE CONTA")
        _stringSql.AppendLine("	ON CONTA.CD_CONTA_CORRENTE = CARTEIRA.CD_CONTA_CORRENTE_DDA")
        _stringSql.AppendLine("JOIN TBL_FINANCEIRO_CONTA_CORRENTE_BACEN BACEN")
        _stringSql.AppendLine("	ON BACEN.CD_BACEN = CONTA.CD_BACEN")
        _stringSql.AppendLine($"WHERE CD_CARTEIRA = {Long.Parse(Me.txt_Carteira.Text)}")

        Dim repositorio = New Mivorio.Empresarial.Repositorio.RepositorioBase()
        Dim nrBacen = repositorio.BuscarPorQuery(Of String)(_stringSql.ToString())
        Return nrBacen
    End Function

#End Region

End Class
