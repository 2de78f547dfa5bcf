' Drives the client form's lookup fields. Each coded textbox (group, freight, currency, delivery
' city) filters keystrokes and opens a search form on the lookup key or its button. On Validating,
' the box resolves the typed code against the database into an adjacent description label. The
' validation handlers share one sequence: skip when the text equals txt_DescCampo, show a wait
' message, open a client-side ADODB recordset on CnBanco through Abrir_RecordSet, then either flag
' the box through frm_Principal.ErrorProvider and cancel, or fill the label and clear the flag.
' The delivery CEP box is instead checked for eight digits and handed to Get_CEP together with the
' delivery address controls.
Imports ADODB

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

#Region "Declara Variáveis"
#End Region

#Region "Botão e Fucntions/Procedures Adicionais"
    Private Sub btn_Classificacao_Click(sender As Object, e As EventArgs) Handles btn_Classificacao.Click
        Try
            ' frm_Nome gets this form's name plus "_Classificacao" before the standard search form
            ' opens, so the value differs for each lookup button here ("_Grupos", "_Frete",
            ' "_Moeda", "_Entrega").
            frm_Nome = Me.Name + "_Classificacao"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Classificacao", False, False)
        Catch ex As Exception
            ' Exceptions are not rethrown: the message and this handler's name, read by
            ' reflection, go to Trata_Erros with this form's name, and every handler in the form
            ' follows the same pattern.
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Contatos_Click(sender As Object, e As EventArgs) Handles btn_Contatos.Click
        Try
            ' If lbl_Cod does not hold a number, the click does nothing; otherwise frm_Nome gets
            ' the bare form name, with no suffix, before the contacts detail form is opened.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Contatos, 0)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_LimitesCreditoMovimentacao_Click(sender As Object, e As EventArgs) Handles btn_LimitesCreditoMovimentacao.Click
        Try
            ' Same guard as the contacts button: with no numeric code in lbl_Cod, no credit-limit
            ' form is opened.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Nome = Me.Name
            Centra_Detalhamento(frm_Clientes_Limite_Credito, 0)
        Catch EX As Exception
            ' MethodBase.GetCurrentMethod and the MethodInfo form used elsewhere reach the same
            ' shared method, so the reported name is identical either way.
            Call Trata_Erros(EX.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Aba Dados Cadastrais"
    ''' <summary>
    ''' ComFocus on entry and SemFocus on exit bracket each field's focus, each given this form, the
    ''' control and a number; the entry call also carries the hint text for the field.
    ''' </summary>
    Private Sub txt_Grupo_GotFocus(sender As Object, e As EventArgs) Handles txt_Grupo.GotFocus
        Call ComFocus(Me, txt_Grupo, "Código do Grupo de Entidades.", 1)
    End Sub
    Private Sub txt_Grupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grupo.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the group button handler directly,
            ' opening the same search as a click; the KeyEventArgs is passed where EventArgs is
            ' expected.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Grupo_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Grupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grupo.KeyPress
        ' The character Letras returns replaces the typed one, so the textbox receives the
        ' filtered character instead of the raw keystroke.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Grupo_LostFocus(sender As Object, e As EventArgs) Handles txt_Grupo.LostFocus
        Call SemFocus(Me, txt_Grupo, 1)
    End Sub
    ''' <summary>
    ''' Resolves the typed group code into lbl_Grupo. Example: with "7" typed and a row with
    ''' CD_GRUPO 7, lbl_Grupo shows that row's DS_GRUPO and the icon is cleared; with no such row
    ''' the icon shows "Nenhum Registro com este Código." and focus stays in the box.
    ''' </summary>
    Private Sub txt_Grupo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grupo.Validating
        Try
            ' When the text equals txt_DescCampo the handler returns at once, leaving lbl_Grupo
            ' and any error icon as they were.
            If txt_Grupo.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text reaches the database; anything else, including an empty box, falls
            ' to the Else branch.
            If IsNumeric(txt_Grupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo."
                ' Lets the status bar repaint with the wait message before the query blocks the UI
                ' thread.
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount return the real row count, which the
                    ' test below relies on; a server-side forward-only cursor can report -1
                    ' instead.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT CD_GRUPO, DS_GRUPO FROM DBO.TBL_ENTIDADES_GRUPO WHERE CD_GRUPO = " & txt_Grupo.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then 'se não achar o Registro
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in txt_Grupo until a known code or
                        ' non-numeric text is entered.
                        e.Cancel = True
                    Else
                        lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed in both branches before the reference is released.
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric text clears the description and the error icon without cancelling,
                ' so the user can leave the box.
                lbl_Grupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Grupo_Click(sender As Object, e As EventArgs) Handles btn_Grupo.Click
        Try
            ' Opens the standard search form for groups, with "_Grupos" as the suffix in frm_Nome.
            frm_Nome = Me.Name + "_Grupos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Entidades_Grupos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        Call ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub
    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        Call SemFocus(Me, txt_Frete, 1)
    End Sub
    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        ' The key code goes through Numeros as an Int32 and the result is turned back into a Char,
        ' which replaces the typed character.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Frete_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same sequence as the group validation, against TBL_FRETES; only DS_FRETE is selected, and it
    ''' fills lbl_Frete.
    ''' </summary>
    Private Sub txt_Frete_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Frete.Validating
        Try
            If txt_Frete.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Frete.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then 'se não achar o Registro
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Frete.Text = .Fields("DS_FRETE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Frete.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click
        Try
            ' Freight search: frm_Nome gets the "_Frete" suffix before the standard search form
            ' opens.
            frm_Nome = Me.Name + "_Frete"
            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        Call ComFocus(Me, txt_Moeda, "Código da Moeda.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub
    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Moeda_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Same pattern for the currency code, read from SEL_FINANCEIRO_MOEDAS: a miss cancels
    ''' validation and a hit puts DS_MOEDA in lbl_Moeda.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Moeda.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then 'se não achar o Registro
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                lbl_Moeda.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            ' "_Moeda" is the suffix for this lookup, which passes frm_Financeiro_Moedas to the
            ' standard search form.
            frm_Nome = Me.Name + "_Moeda"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Aba Endereço para Entrega"
    Private Sub txt_CEP_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_CEP_Entrega.GotFocus
        Call ComFocus(Me, txt_CEP_Entrega, "Número do CEP para Entrega.", 1)
    End Sub
    Private Sub txt_CEP_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CEP_Entrega.KeyPress
        ' CEP keystrokes pass through the same Numeros filter as the numeric code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CEP_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_CEP_Entrega.LostFocus
        Call SemFocus(Me, txt_CEP_Entrega, 1)
    End Sub
    ''' <summary>
    ''' Checks the delivery CEP length, then passes it to Get_CEP with the delivery city box and
    ''' label, the district and street boxes, and Ds_UF_Entrega.
    ''' </summary>
    Private Sub txt_CEP_Entrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CEP_Entrega.Validating
        Try
            If txt_CEP_Entrega.Text = txt_DescCampo Then Exit Sub
            ' Hyphens are removed only for the length test. "01310-100" becomes "01310100", eight
            ' characters, and is accepted; "0131-010" gives seven and gets the error icon.
            If Len(Replace(txt_CEP_Entrega.Text, "-", "")) = 8 Then
                ' CEP_Entrega keeps the text as typed, hyphen included, and is set before Get_CEP
                ' runs.
                CEP_Entrega = txt_CEP_Entrega.Text
                Call Get_CEP(txt_CEP_Entrega, txt_Cidade_Entrega, lbl_Cidade_Entrega, txt_Bairro_Entrega, txt_Endereco_Entrega, Ds_UF_Entrega, False, False)
            Else
                ' No e.Cancel is set here, so an invalid CEP shows the icon but focus can still
                ' move on; this handler itself does not clear the icon on the valid path, while
                ' the delivery city validation does.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cidade_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Cidade_Entrega.GotFocus
        Call ComFocus(Me, txt_Cidade_Entrega, "Código da Cidade do Cliente para Entrega.", 1)
    End Sub
    Private Sub txt_Cidade_Entrega_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cidade_Entrega.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Cidade_Entrega_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Cidade_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cidade_Entrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Cidade_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Cidade_Entrega.LostFocus
        Call SemFocus(Me, txt_Cidade_Entrega, 1)
    End Sub
    ''' <summary>
    ''' Resolves the delivery city code into lbl_Cidade_Entrega with the same cancel-on-miss rule as
    ''' the other code fields.
    ''' </summary>
    Private Sub txt_Cidade_Entrega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade_Entrega.Validating
        Try
            If txt_Cidade_Entrega.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cidade_Entrega.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cidade Entrega."
                Application.DoEvents()
                Dim Rst As New ADODB.Recordset
                Dim SQL As String
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' DS_UF is selected along with the city name so the label can show city and
                    ' state together.
                    SQL = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade_Entrega.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then 'se não achar o Registro
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Entrega, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Example: DS_CIDADE "Campinas" with DS_UF "SP" gives "Campinas/SP".
                        lbl_Cidade_Entrega.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Entrega, "", ErrorIconAlignment.MiddleLeft)
                        ' A valid city also clears any error icon left on the delivery CEP box by
                        ' its own validation.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                Rst = Nothing
            Else
                ' Non-numeric text clears the city label and both icons, city and CEP, without
                ' cancelling.
                lbl_Cidade_Entrega.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade_Entrega, "", ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CEP_Entrega, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cidade_Entrega_Click(sender As Object, e As EventArgs) Handles btn_Cidade_Entrega.Click
        Try
            ' The city lookup uses frm_PesqCidade rather than the standard search form, with
            ' "_Entrega" as the suffix; & and + give the same string here because both operands
            ' are strings.
            frm_Nome = Me.Name & "_Entrega"
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message() + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Endereco_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Endereco_Entrega.GotFocus
        Call ComFocus(Me, txt_Endereco_Entrega, "Endereço para Entrega do Cliente.", 0)
    End Sub
    ''' <summary>
    ''' The delivery text fields (street, number, PO box, complement, district, letter) all filter
    ''' keystrokes through Letras with False. Unlike the code and CEP boxes, they do not use
    ''' Numeros, so txt_Numero_Entrega accepts the same characters as the street.
    ''' </summary>
    Private Sub txt_Endereco_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Endereco_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Endereco_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Endereco_Entrega.LostFocus
        Call SemFocus(Me, txt_Endereco_Entrega, 1)
    End Sub

    Private Sub txt_Numero_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Numero_Entrega.GotFocus
        Call ComFocus(Me, txt_Numero_Entrega, "Número do Endereço para Entrega do Cliente.", 0)
    End Sub
    Private Sub txt_Numero_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Numero_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Numero_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Numero_Entrega.LostFocus
        Call SemFocus(Me, txt_Numero_Entrega, 1)
    End Sub

    Private Sub txt_CxPostal_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_CxPostal_Entrega.GotFocus
        Call ComFocus(Me, txt_CxPostal_Entrega, "Número para Entrega da Caixa Postal.", 0)
    End Sub
    Private Sub txt_CxPostal_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CxPostal_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_CxPostal_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_CxPostal_Entrega.LostFocus
        Call SemFocus(Me, txt_CxPostal_Entrega, 1)
    End Sub

    Private Sub txt_Complemento_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Complemento_Entrega.GotFocus
        Call ComFocus(Me, txt_Complemento_Entrega, "Complemento do Endereço para Entrega.", 0)
    End Sub
    Private Sub txt_Complemento_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Complemento_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Complemento_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Complemento_Entrega.LostFocus
        Call SemFocus(Me, txt_Complemento_Entrega, 1)
    End Sub

    Private Sub txt_Bairro_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Bairro_Entrega.GotFocus
        Call ComFocus(Me, txt_Bairro_Entrega, "Descrição do Bairro para Entrega.", 0)
    End Sub
    Private Sub txt_Bairro_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Bairro_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Bairro_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Bairro_Entrega.LostFocus
        Call SemFocus(Me, txt_Bairro_Entrega, 1)
    End Sub

    Private Sub txt_Letra_Entrega_GotFocus(sender As Object, e As EventArgs) Handles txt_Letra_Entrega.GotFocus
        ' The letter field follows the same focus and keystroke handling as the other delivery
        ' text fields, passing 0 to ComFocus and 1 to SemFocus.
        Call ComFocus(Me, txt_Letra_Entrega, "Letra do Logradouro / Endereço para Entrega.", 0)
    End Sub
    Private Sub txt_Letra_Entrega_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Letra_Entrega.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Letra_Entrega_LostFocus(sender As Object, e As EventArgs) Handles txt_Letra_Entrega.LostFocus
        Call SemFocus(Me, txt_Letra_Entrega, 1)
    End Sub
#End Region
End Class
