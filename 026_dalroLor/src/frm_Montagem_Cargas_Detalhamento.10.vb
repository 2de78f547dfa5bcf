' Implements field-level handling on a form that details load assembly: lookups for a portfolio
' code, three helper codes and a checker code, a document-number entry that drives searches, a
' delivery-date field, and a filter combo that switches which inputs are usable. Each code field
' follows one pattern: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress passes each
' character through Numeros, a Cd_Campo_Pesq key press runs the matching button handler, and
' Validating queries ConexaoBd.CnBanco through Abrir_RecordSet and fills the matching label or
' flags an error. The buttons write a field-specific suffix into the shared frm_Nome before
' calling Centra_Pesquisa. The document field appends to the shared Ds_Documentos, and
' cmb_Filtrar_Dados decides whether that entry runs Pesquisar.
Imports ADODB
Imports System.ComponentModel
Imports System.Windows.Forms

Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.IntegracaoApiPE

Partial Public Class frm_Montagem_Cargas_Detalhamento
    Inherits System.Windows.Forms.Form

#Region "TRATAMENTO DE CAMPOS"

    ''' <summary>
    ''' Resolves the typed portfolio code to its description. Text equal to txt_DescCampo is left
    ''' alone. Numeric text is looked up. Any other text, including an empty field, clears the label
    ''' and the error icon without cancelling, so focus can still move on.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' txt_DescCampo is shared state; when the box holds that value no query runs and the
            ' error icon keeps whatever state it had.
            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' IsNumeric only guards the conversions below. A conversion or database exception goes
            ' to the Catch, which reports it but leaves e.Cancel False, so focus still leaves the
            ' field.
            If IsNumeric(txt_Carteira.Text) Then

                Dim Rst_Carteira As Recordset
                Rst_Carteira = New ADODB.Recordset
                Rst_Carteira.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO fill RecordCount with the real row count, which
                ' the zero-row test below relies on; a server forward-only cursor would report -1
                ' instead.
                Rst_Carteira.CursorLocation = CursorLocationEnum.adUseClient

                Dim Comando As String

                ' The flag picks the SQL source. With it set, ValidarFiliaisCarteira builds the
                ' command from the code converted with CInt. Otherwise an inline query accepts
                ' only rows with X_ATIVO = 1 and uses CLng. Either query must return a DS_CARTEIRA
                ' column, because the success branch reads that field by name.
                If validarFiliaisCarteiraPagamento Then
                    Comando = ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                Else
                    Comando = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & CLng(txt_Carteira.Text) & " AND X_ATIVO = 1"
                End If

                ' Abrir_RecordSet receives the current method and form names along with the
                ' recordset and the SQL text, and opens the recordset with that command.
                Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Carteira, Comando)
                Comando = String.Empty

                ' No matching row shows the error icon and cancels validation, which keeps focus
                ' in the box until a valid code is typed or the text becomes non-numeric.
                If Rst_Carteira.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else

                    ' Only the first returned row is read; if several rows match, the first one's
                    ' description is shown.
                    lbl_Carteira.Text = Rst_Carteira.Fields("DS_CARTEIRA").Value

                    ' An empty message clears any icon left over from an earlier failed attempt.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                End If

                ' The recordset is closed on both the found and not-found paths before the
                ' reference is dropped.
                Rst_Carteira.Close()
                Rst_Carteira = Nothing

            Else
                ' Clearing the label here keeps it from showing the description of a code that is
                ' no longer in the box.
                lbl_Carteira.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' Every handler in this form reports failures the same way: the exception message plus
            ' the running method's name, tagged with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click

        Try

            ' Each lookup button writes a different suffix into the shared frm_Nome (_Carteira,
            ' _Ajudante_Um, _Ajudante_Dois, _Ajudante_Tres, _Conferente), so the value tells which
            ' field started the search.
            frm_Nome = Me.Name & "_Carteira"

            ' The portfolio lookup uses frm_PesqPadrao with "frm_Carteira"; the helper and checker
            ' lookups use frm_PesqEntidades with "frm_Clientes".
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrDocumento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.GotFocus
        ' Passes hint text and mode 1 to ComFocus; the entity code fields pass 0.
        ComFocus(Me, txt_NrDocumento, "Número do Documento Fiscal.", 1)
    End Sub

    Private Sub txt_NrDocumento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.LostFocus
        SemFocus(Me, txt_NrDocumento, 1)
    End Sub

    Private Sub txt_NrDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' Every typed character is converted to its code, mapped by Numeros, and converted back,
        ' so Numeros decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Only Enter acts. A non-blank number is appended to the running document list before the
    ''' search mode is checked.
    ''' </summary>
    Private Sub txt_NrDocumento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrDocumento.KeyDown
        Try

            If e.KeyCode = Keys.Enter Then


                ' A blank or all-space entry is ignored, so no empty element is added to the list.
                If Trim(txt_NrDocumento.Text) = "" Then
                    Exit Sub
                End If

                ' Ds_Documentos builds a semicolon-separated list across presses. Entering 123 and
                ' then 456 gives "123;456". Duplicates are not filtered, so entering 123 twice
                ' gives "123;123".
                If Trim(Ds_Documentos) = "" Then
                    Ds_Documentos = txt_NrDocumento.Text
                Else
                    Ds_Documentos = Ds_Documentos & ";" & txt_NrDocumento.Text
                End If

                ' Filter indices 0 and 1 both run Pesquisar. For any other index the number has
                ' already been appended, but no search runs and the refocus step is skipped.
                Select Case cmb_Filtrar_Dados.SelectedIndex
                    Case 0
                        Pesquisar()
                    Case 1
                        Pesquisar()
                    Case Else
                        Exit Sub
                End Select

                ' Returning focus after the search lets the next number be typed straight away,
                ' but only while the mode still keeps the box enabled.
                If txt_NrDocumento.Enabled = True Then txt_NrDocumento.Focus()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Eventos de Pesquisa"

    ''' <summary>
    ''' Switches inputs to match the filter mode. Indices 0 and 1 produce the same state: the
    ''' document and NFE fields are enabled, and the delivery date and seller fields are disabled
    ''' with the seller cleared. Index 2 reverses this. Any other index, including -1 when nothing
    ''' is selected, disables NFE and enables the seller, but leaves the date and document fields as
    ''' they were.
    ''' </summary>
    Private Sub cmb_Filtrar_Dados_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Filtrar_Dados.SelectedValueChanged
        Try
            Select Case cmb_Filtrar_Dados.SelectedIndex

                Case 0
                    lab_DtEntrega.Enabled = False
                    txt_DtEntrega.Enabled = False
                    lab_NrDocumento.Enabled = True
                    txt_NrDocumento.Enabled = True
                    lab_Vendedor.Enabled = False
                    txt_Vendedor.Enabled = False
                    lbl_Vendedor.Enabled = False
                    btn_Vendedor.Enabled = False
                    ' The seller code and description are cleared together, so no stale seller
                    ' survives into the document-based modes.
                    txt_Vendedor.Text = ""
                    lbl_Vendedor.Text = ""
                    Label12.Enabled = True
                    ed_NFE.Enabled = True
                    ' ed_NFE is emptied and its error icon cleared in every branch; the back
                    ' colour is what marks it as editable (Window) or not (Control).
                    ed_NFE.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, ed_NFE, "", ErrorIconAlignment.MiddleLeft)
                    ed_NFE.BackColor = SystemColors.Window
                Case 1
                    lab_DtEntrega.Enabled = False
                    txt_DtEntrega.Enabled = False
                    lab_NrDocumento.Enabled = True
                    txt_NrDocumento.Enabled = True
                    lab_Vendedor.Enabled = False
                    txt_Vendedor.Enabled = False
                    lbl_Vendedor.Enabled = False
                    btn_Vendedor.Enabled = False
                    txt_Vendedor.Text = ""
                    lbl_Vendedor.Text = ""
                    Label12.Enabled = True
                    ed_NFE.Enabled = True
                    ed_NFE.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, ed_NFE, "", ErrorIconAlignment.MiddleLeft)
                    ed_NFE.BackColor = SystemColors.Window
                ' Date-and-seller mode: the document number and NFE are disabled and NFE is
                ' cleared. The seller text is kept, but Ds_Documentos is not reset here.
                Case 2
                    lab_DtEntrega.Enabled = True
                    txt_DtEntrega.Enabled = True
                    lab_NrDocumento.Enabled = False
                    txt_NrDocumento.Enabled = False
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    lbl_Vendedor.Enabled = True
                    ed_NFE.Enabled = False
                    lab_NrDocumento.Enabled = False
                    txt_NrDocumento.Enabled = False
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    lbl_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True
                    ed_NFE.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, ed_NFE, "", ErrorIconAlignment.MiddleLeft)
                    Label12.Enabled = False
                    ed_NFE.Enabled = False
                    ed_NFE.BackColor = SystemColors.Control

                ' The fallback does not change the delivery date or document-number fields; they
                ' keep whatever the previous mode set.
                Case Else
                    ed_NFE.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, ed_NFE, "", ErrorIconAlignment.MiddleLeft)
                    Label12.Enabled = False
                    ed_NFE.Enabled = False
                    lab_Vendedor.Enabled = True
                    txt_Vendedor.Enabled = True
                    lbl_Vendedor.Enabled = True
                    btn_Vendedor.Enabled = True
                    ed_NFE.BackColor = SystemColors.Control
            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "   Eventos para Escolher Ajudante Um"


    ''' <summary>
    ''' Hint text with mode 0; the blocks for helper two, helper three and the checker repeat this
    ''' handler set with only the control names and messages changed.
    ''' </summary>
    Private Sub txt_Ajudante_Um_GotFocus(sender As Object, e As EventArgs) Handles txt_Ajudante_Um.GotFocus
        ComFocus(Me, txt_Ajudante_Um, "Código do Ajudante Um.", 0)
    End Sub

    Private Sub txt_Ajudante_Um_LostFocus(sender As Object, e As EventArgs) Handles txt_Ajudante_Um.LostFocus
        SemFocus(Me, txt_Ajudante_Um, 1)
    End Sub

    Private Sub txt_Ajudante_Um_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ajudante_Um.KeyDown
        Try
            ' The shared Cd_Campo_Pesq key opens the same lookup as the button, passing this key
            ' event through as the click arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Ajudante_Um_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ajudante_Um_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ajudante_Um.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same flow as the portfolio validation, but the query accepts only TBL_ENTIDADES rows with
    ''' X_FUNCIONARIO = 1, so a valid code that is not flagged that way is rejected as not found.
    ''' </summary>
    Private Sub txt_Ajudante_Um_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ajudante_Um.Validating

        Try
            If txt_Ajudante_Um.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Ajudante_Um.Text) Then

                ' DoEvents lets the status text paint before the blocking query runs. The text is
                ' not reset by this handler, so it stays after the lookup ends.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ajudante Um."
                Application.DoEvents()

                Dim Rst_T_Entidades As Recordset
                Dim Comando As String

                Rst_T_Entidades = New ADODB.Recordset
                With Rst_T_Entidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is converted with CLng and concatenated into the SQL. Text that
                    ' passes IsNumeric but cannot convert throws into the Catch.
                    Comando = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & CLng(txt_Ajudante_Um.Text) & " AND X_FUNCIONARIO = 1"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_T_Entidades, Comando)
                    Comando = String.Empty

                    ' Zero rows cancel validation and keep focus in the field, as in the portfolio
                    ' lookup.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Um, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        ' DS_ENTIDADE from the first row becomes the label text.
                        lbl_Ajudante_Um.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Um, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_T_Entidades = Nothing
                End With

            Else
                lbl_Ajudante_Um.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Um, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajudante_Um_Click(sender As Object, e As EventArgs) Handles btn_Ajudante_Um.Click
        Try
            ' Sets the suffix that identifies helper one before opening the entity search.
            frm_Nome = Me.Name & "_Ajudante_Um"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   Eventos para Escolher Ajudante Dois"

    Private Sub txt_Ajudante_Dois_GotFocus(sender As Object, e As EventArgs) Handles txt_Ajudante_Dois.GotFocus
        ComFocus(Me, txt_Ajudante_Dois, "Código do Ajudante Dois.", 0)
    End Sub

    Private Sub txt_Ajudante_Dois_LostFocus(sender As Object, e As EventArgs) Handles txt_Ajudante_Dois.LostFocus
        SemFocus(Me, txt_Ajudante_Dois, 1)
    End Sub

    ''' <summary>
    ''' Same key-to-button shortcut as helper one, routed to the helper-two button.
    ''' </summary>
    Private Sub txt_Ajudante_Dois_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ajudante_Dois.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Ajudante_Dois_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ajudante_Dois_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ajudante_Dois.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Helper-two validation; identical to helper one apart from its controls and status message.
    ''' </summary>
    Private Sub txt_Ajudante_Dois_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ajudante_Dois.Validating

        Try
            If txt_Ajudante_Dois.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Ajudante_Dois.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ajudante Dois."
                Application.DoEvents()

                Dim Rst_T_Entidades As Recordset
                Dim Comando As String

                Rst_T_Entidades = New ADODB.Recordset
                With Rst_T_Entidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Same employee-only filter as the other entity lookups.
                    Comando = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & CLng(txt_Ajudante_Dois.Text) & " AND X_FUNCIONARIO = 1"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_T_Entidades, Comando)
                    Comando = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Dois, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Ajudante_Dois.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Dois, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_T_Entidades = Nothing
                End With

            Else
                lbl_Ajudante_Dois.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Dois, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajudante_Dois_Click(sender As Object, e As EventArgs) Handles btn_Ajudante_Dois.Click
        Try
            ' Suffix for helper two; the search form and its parameters match the other entity
            ' lookups.
            frm_Nome = Me.Name & "_Ajudante_Dois"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   Eventos para Escolher Ajudante Três"

    Private Sub txt_Ajudante_Tres_GotFocus(sender As Object, e As EventArgs) Handles txt_Ajudante_Tres.GotFocus
        ComFocus(Me, txt_Ajudante_Tres, "Código do Ajudante Três.", 0)
    End Sub

    Private Sub txt_Ajudante_Tres_LostFocus(sender As Object, e As EventArgs) Handles txt_Ajudante_Tres.LostFocus
        SemFocus(Me, txt_Ajudante_Tres, 1)
    End Sub

    ''' <summary>
    ''' The key shortcut for helper three.
    ''' </summary>
    Private Sub txt_Ajudante_Tres_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ajudante_Tres.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Ajudante_Tres_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Ajudante_Tres_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ajudante_Tres.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Helper-three validation, following the same found, not-found and non-numeric branches.
    ''' </summary>
    Private Sub txt_Ajudante_Tres_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ajudante_Tres.Validating

        Try
            If txt_Ajudante_Tres.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Ajudante_Tres.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Ajudante Três."
                Application.DoEvents()

                Dim Rst_T_Entidades As Recordset
                Dim Comando As String

                Rst_T_Entidades = New ADODB.Recordset
                With Rst_T_Entidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Comando = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & CLng(txt_Ajudante_Tres.Text) & " AND X_FUNCIONARIO = 1"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_T_Entidades, Comando)
                    Comando = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Tres, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Ajudante_Tres.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Tres, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_T_Entidades = Nothing
                End With

            Else
                lbl_Ajudante_Tres.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Ajudante_Tres, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajudante_Tres_Click(sender As Object, e As EventArgs) Handles btn_Ajudante_Tres.Click
        Try
            ' Suffix for helper three.
            frm_Nome = Me.Name & "_Ajudante_Tres"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   Eventos para Escolher Conferente"

    Private Sub txt_Conferente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conferente.GotFocus
        ComFocus(Me, txt_Conferente, "Código do Conferente.", 0)
    End Sub

    Private Sub txt_Conferente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conferente.LostFocus
        SemFocus(Me, txt_Conferente, 1)
    End Sub

    ''' <summary>
    ''' The key shortcut for the checker field.
    ''' </summary>
    Private Sub txt_Conferente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conferente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conferente_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conferente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conferente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checker validation; it uses the same employee flag as the helper lookups.
    ''' </summary>
    Private Sub txt_Conferente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conferente.Validating

        Try
            If txt_Conferente.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Conferente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conferente."
                Application.DoEvents()

                Dim Rst_T_Entidades As Recordset
                Dim Comando As String

                Rst_T_Entidades = New ADODB.Recordset
                With Rst_T_Entidades
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Comando = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES " &
                              "WHERE CD_ENTIDADE = " & CLng(txt_Conferente.Text) & " AND X_FUNCIONARIO = 1"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_T_Entidades, Comando)
                    Comando = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conferente, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        lbl_Conferente.Text = .Fields("DS_ENTIDADE").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conferente, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()
                    Rst_T_Entidades = Nothing
                End With

            Else
                lbl_Conferente.Text = ""

                Provider_Erro(frm_Principal.ErrorProvider, txt_Conferente, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conferente_Click(sender As Object, e As EventArgs) Handles btn_Conferente.Click
        Try
            ' Suffix for the checker.
            frm_Nome = Me.Name & "_Conferente"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "   Tratamentoi de Campos para Cálculos por Hrs."

    ''' <summary>
    ''' Hint for the delivery date, which cmb_Filtrar_Dados enables only in mode 2.
    ''' </summary>
    Private Sub txt_DtEntrega_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.GotFocus
        ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEntrega.LostFocus
        SemFocus(Me, txt_DtEntrega, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        ' Date keystrokes go through the same Numeros filter as the code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is accepted without checks. Non-blank text must pass Format_Data, which
    ''' receives both the box and its text; a False result cancels validation and keeps focus in the
    ''' date field.
    ''' </summary>
    Private Sub txt_DtEntrega_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            If Trim(txt_DtEntrega.Text) <> "" Then
                If Not Format_Data(txt_DtEntrega, txt_DtEntrega.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only the focus hint for the seller code is handled here; cmb_Filtrar_Dados enables and
    ''' clears this field.
    ''' </summary>
    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub


#End Region

End Class
