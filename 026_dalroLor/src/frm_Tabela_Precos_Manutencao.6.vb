' Handles the input events of the filter fields of frm_Tabela_Precos_Manutencao: price table,
' update value, payment method, product type, supplier and identification code. The lookup fields
' share a pattern. ComFocus and SemFocus run on focus changes, KeyPress filters the typed
' character, and the key in Cd_Campo_Pesq runs the field's search button. Validating queries
' CnBanco through an ADODB recordset and either fills the matching label or sets an error with
' Provider_Erro. The search buttons and the Shown handler share the frm_Nome variable: buttons
' write a name built from Me.Name before opening a search form, and Shown acts on whatever name it
' holds and then clears it. Codes reach the SQL text only after numeric parsing, through
' Literal_Numerico or Long.TryParse.
Imports ADODB

Partial Public Class frm_Tabela_Precos_Manutencao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq runs the same handler as clicking the search button,
    ''' so keyboard and mouse open the same search.
    ''' </summary>
    Private Sub txt_Tabela_Preco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If
        Catch ex As Exception
            ' Trata_Erros receives the exception message with the running method's name appended,
            ' taken by reflection, plus the form name; every Try block below repeats this pattern.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        ' The key code is passed through Numeros and the returned code replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Accepts one or more price table codes separated by ";" or "," and shows either the single
    ''' matching description or "SELEÇÃO MULTIPLA".
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Try
            Dim Rec As New Recordset
            Dim Comando As String

            ' Empty text clears the label, shows the required-field error and puts focus back in
            ' the box, returning without setting e.Cancel.
            If txt_Tabela_Preco.Text = "" Then
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_Tabela_Preco.Focus()
                Exit Sub
            ElseIf txt_Tabela_Preco.Text = txt_DescCampo Then
                Exit Sub
            ElseIf txt_Tabela_Preco.Text <> "" Then
                ' DoEvents lets the status bar repaint with the wait message before the query
                ' blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                Application.DoEvents()

                With Rec
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' checks below depend on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Each piece is parsed as a Long and re-emitted with ToString, so only digits and
                ' a leading minus reach the SQL; e.g. "3; 07,x,12" splits into "3", " 07", "x",
                ' "12" and yields the list 3, 7, 12.
                Dim Codigos As New List(Of String)
                For Each Parte As String In txt_Tabela_Preco.Text.Split(";"c, ","c)
                    Dim Numero As Long
                    If Long.TryParse(Parte.Trim(), Numero) Then Codigos.Add(Numero.ToString())
                Next
                ' With no parsable piece the IN () clause would be empty and invalid SQL, so the
                ' field is rejected before any query runs.
                If Codigos.Count = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If

                ' Only active rows (X_ATIVO = 1) of the current Codigo_Empresa and Codigo_Filial
                ' count; with the list 3, 7, 12 the clause reads CD_TABELA_PRECO IN (3,7,12).
                Comando = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS " &
                    "WHERE (CD_TABELA_PRECO IN (" + String.Join(",", Codigos) + ") ) AND " &
                    "(CD_EMPRESA = " & Codigo_Empresa & ") AND " &
                    "(CD_FILIAL = " & Codigo_Filial & ") AND X_ATIVO = 1 "
                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rec, Comando)
                Comando = String.Empty

                ' A single row can come back for several codes, for example "3,3", or "3,99" when
                ' only 3 exists; the label then shows that one description and no error is raised
                ' for the rest.
                If Rec.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Any count above one shows the fixed text instead of a description.
                    If Rec.RecordCount > 1 Then
                        lbl_Tabela_Preco.Text = "SELEÇÃO MULTIPLA"
                    Else
                        lbl_Tabela_Preco.Text = Rec.Fields("DS_TABELA_PRECO").Value
                    End If
                    ' An empty message clears the error indicator left by an earlier failed
                    ' validation.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                End If
                Rec.Close()
                Rec = Nothing
            Else
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Stores this form's name plus a suffix in frm_Nome before Centra_Pesquisa opens
    ''' frm_PesqTabela_Preco, so the shared value is already set when the search form appears.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            frm_Nome = Me.Name + "_Tabela_de_Precos"
            Call Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the three below are wired to txt_VlAtualizar_Para despite their names.
    ''' </summary>
    Private Sub txt_VlPromocao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlAtualizar_Para.GotFocus
        Call ComFocus(Me, txt_VlAtualizar_Para, "Informa o Valor Promocional.", 0)
    End Sub

    Private Sub txt_VlPromocao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlAtualizar_Para.LostFocus
        Call SemFocus(Me, txt_VlAtualizar_Para, 1)
    End Sub

    ''' <summary>
    ''' Filters each typed character according to Tipo_Dados and the entry chosen in cmb_Campos.
    ''' </summary>
    Private Sub txt_VlPromocao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlAtualizar_Para.KeyPress

        ' A minus sign returns before any filter, so it is accepted for every data type.
        If e.KeyChar = "-" Then
            Exit Sub
        End If

        Try
            Select Case Tipo_Dados
                Case "varchar"
                    Select Case cmb_Campos.Text
                        ' Discount entries take a sum of percentages such as "10 + 5", so "+" and
                        ' "," pass through unchanged and every other key goes through Numeros.
                        Case "DESCONTO ADICIONAL [Ex: 10 + 5]",
                             "DESCONTO PROMOCIONAL [Ex: 5 + 10 + 5]"
                            If e.KeyChar <> "+" And e.KeyChar <> "," Then
                                e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                            End If
                        Case Else
                            e.KeyChar = Letras(e.KeyChar, False)
                    End Select
                Case "decimal", "numeric"
                    ' Alongside the key code, NumerosD receives the text of Me.ActiveControl.
                    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
                Case "bit"
                    e.KeyChar = Letras(e.KeyChar, False)
                Case "int"
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                ' Any other type name is filtered the same way as decimal and numeric.
                Case Else
                    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Never sets e.Cancel; it formats the field and, for non-discount entries, clears the error
    ''' once the value is a positive number.
    ''' </summary>
    Private Sub txt_VlPromocao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlAtualizar_Para.Validating
        Try
            If txt_VlAtualizar_Para.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos runs first, so the checks below read the text as it stands after
            ' formatting.
            Call Formata_Campos()

            Select Case cmb_Campos.Text
                ' Discount expressions like "5 + 10 + 5" are not numbers, so the numeric check is
                ' skipped for them and their error state is left as is.
                Case "DESCONTO ADICIONAL [Ex: 10 + 5]",
                     "DESCONTO PROMOCIONAL [Ex: 5 + 10 + 5]"
                Case Else
                    If IsNumeric(txt_VlAtualizar_Para.Text) Then
                        ' Zero, a negative value or non-numeric text leaves any existing error
                        ' indicator in place.
                        If CDbl(txt_VlAtualizar_Para.Text) > 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlAtualizar_Para, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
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
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up a payment method by numeric code; non-numeric or empty text clears the label and
    ''' error without rejecting the field.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_FrPagto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Rec As New Recordset

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Comando As String

                ' validarFiliaisCarteiraPagamento chooses between the query built by
                ' ValidarFiliaisFormaPagamento, which gets the code through CInt, and an inline
                ' query limited to X_SOMENTE_VENDA = 1.
                If validarFiliaisCarteiraPagamento Then
                    Comando = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), True, False)
                Else
                    Comando = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " &
                    "WHERE CD_FORMA_PAGAMENTO = " & Literal_Numerico(txt_FrPagto.Text) & " AND (X_SOMENTE_VENDA = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rec, Comando)
                Comando = String.Empty

                If Rec.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' If the query returns more than one row, only the first row's description is
                    ' shown.
                    lbl_FrPagto.Text = Rec.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rec.Close()
                Rec = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome with the "_FrPagto" suffix, then opens frm_PesqPadrao with
    ''' "frm_Forma_Pagamento" as its second argument.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name + "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the shared frm_Nome to decide how to prepare the form when it first appears, then
    ''' clears it.
    ''' </summary>
    Private Sub frm_Tabela_Precos_Manutencao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            Select Case frm_Nome
                Case "frm_Tabela_Precos"
                    ' The code from frm_Tabela_Precos is copied only when numeric; otherwise both
                    ' fields keep their current text.
                    If IsNumeric(frm_Tabela_Precos.lbl_Cod.Text) Then
                        txt_Tabela_Preco.Text = frm_Tabela_Precos.lbl_Cod.Text
                        lbl_Tabela_Preco.Text = frm_Tabela_Precos.txt_Tabela.Text
                    Else
                        Exit Select
                    End If
                Case "frm_Principal_Consulta"
                    ' This case hides the X_ATUALIZAR column and disables the field chooser, the
                    ' update value, btn_Executar, btn_Nenhum and btn_Todos, so no update can be
                    ' started from the form.
                    dgv_Pesquisa.Columns.Item("X_ATUALIZAR").Visible = False
                    lab_Campos.Enabled = False
                    cmb_Campos.Enabled = False
                    lab_VlAtualizar_Para.Enabled = False
                    txt_VlAtualizar_Para.Enabled = False
                    btn_Executar.Enabled = False
                    btn_Nenhum.Enabled = False
                    btn_Todos.Enabled = False
            End Select

            ' Clearing frm_Nome after use keeps this name from steering the next code that reads
            ' the shared variable.
            frm_Nome = String.Empty
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Tipo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.GotFocus
        Call ComFocus(Me, txt_Tipo, "Código do Tipo de Produto.", 0)
    End Sub

    Private Sub txt_Tipo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo.LostFocus
        Call SemFocus(Me, txt_Tipo, 1)
    End Sub

    Private Sub txt_Tipo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tipo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same shape as the payment method lookup: numeric text is looked up in TBL_MATERIAIS_TIPOS, a
    ''' miss cancels validation, and non-numeric or empty text clears the label.
    ''' </summary>
    Private Sub txt_Tipo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        Try
            If txt_Tipo.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Tipo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo."
                Application.DoEvents()

                Dim Rec As New Recordset
                Dim Comando As String

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Literal_Numerico rewrites the code with invariant formatting, so the literal
                ' uses "." as the decimal separator whatever the current culture.
                Comando = "SELECT DS_TIPO FROM DBO.TBL_MATERIAIS_TIPOS WHERE CD_TIPO = " & Literal_Numerico(txt_Tipo.Text)

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rec, Comando)
                Comando = String.Empty

                If Rec.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo.Text = Rec.Fields("DS_TIPO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rec.Close()
                Rec = Nothing

            Else
                lbl_Tipo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome with the "_Tipos" suffix, then opens frm_PesqPadrao with "frm_Materiais_Tipos"
    ''' as its second argument.
    ''' </summary>
    Private Sub btn_Tipo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Tipo.Click
        Try
            frm_Nome = Me.Name + "_Tipos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tipos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fornecedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.GotFocus
        Call ComFocus(Me, txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        ' Unlike the other code fields here, this one filters with Letras rather than Numeros;
        ' non-numeric text is handled in Validating by opening the supplier search.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Fornecedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Fornecedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves a supplier from numeric text that matches either the entity code or the cleaned
    ''' CPF/CNPJ, and replaces the text with CD_ENTIDADE on a hit.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            If txt_Fornecedor.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Fornecedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim Rec As New Recordset
                Dim Comando As String

                With Rec
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The typed text is tested as CD_ENTIDADE and, with single quotes doubled to stay
                ' inside the string literal, against NR_CPFCNPJ after LIMPAR_CNPJ_ALFANUMERICO.
                ' The text returned by Get_Filtro_Entidade_Filial(Me) is appended after
                ' X_FORNECEDOR = 1. ISNULL gives NR_IE an empty string when missing.
                Comando = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS " &
                        "FROM DBO.SEL_FORNECEDORES " &
                        "WHERE (CD_ENTIDADE = " & Literal_Numerico(txt_Fornecedor.Text) & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & txt_Fornecedor.Text.Replace("'", "''") & "') AND X_FORNECEDOR = 1" &
                        Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rec, Comando)
                Comando = String.Empty

                If Rec.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Writing CD_ENTIDADE back means a document number typed into the box is
                    ' replaced by the supplier code, so later reads of the box see the code.
                    txt_Fornecedor.Text = Rec.Fields("CD_ENTIDADE").Value
                    lbl_Fornecedor.Text = Rec.Fields("DS_ENTIDADE").Value & "  CNPJ: " & Rec.Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & Rec.Fields("NR_IE").Value & "  -  " & Rec.Fields("DS_CIDADE").Value & "/" & Rec.Fields("DS_UF").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rec.Close()
                Rec = Nothing
            ElseIf txt_Fornecedor.Text <> "" Then
                Variaveis.frm_Nome = Me.Name + "_Fornecedor"
                Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                If Not IsNumeric(txt_Fornecedor.Text) Then
                    txt_Fornecedor.Text = ""
                    lbl_Fornecedor.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_Fornecedor.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to the same "_Fornecedor" value the Validating search path uses, before
    ''' opening frm_PesqEntidades.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Fornecedor.Click
        Try
            frm_Nome = Me.Name + "_Fornecedor"
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The identification code has focus and key-filter handlers only; there is no Validating
    ''' lookup for it.
    ''' </summary>
    Private Sub txt_CodIdentificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.GotFocus
        Call ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)
    End Sub

    Private Sub txt_CodIdentificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_CodIdentificacao.LostFocus
        Call SemFocus(Me, txt_CodIdentificacao, 1)
    End Sub

    ''' <summary>
    ''' Parses with CDec under the current culture and formats under the invariant culture. For
    ''' example, "007" becomes "7", and "1,5" under a comma-decimal culture becomes "1.5". Text that
    ''' CDec cannot parse throws, and each caller checks IsNumeric before calling.
    ''' </summary>
    Private Function Literal_Numerico(ByVal Texto As String) As String
        Return CDec(Texto).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
