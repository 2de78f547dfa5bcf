' Event handlers of the company form for the CNPJ/CPF number, the search code, the advance
' accounts and the TEF fee accounts. Each lookup box follows the same cycle: GotFocus and
' LostFocus hand the control to ComFocus and SemFocus, KeyPress passes each typed character
' through Numeros, KeyDown with the key held in Cd_Campo_Pesq calls the box's search button, and
' Validating reads the database through Abrir_RecordSet on the shared connection CnBanco. Search
' buttons write a caller name into frm_Nome before opening a search form, and most detail buttons
' open sub-forms only while lbl_Cod holds a number. Validation results go to the main form's
' ErrorProvider through Provider_Erro, and any exception is sent to Trata_Erros with the failing
' handler's name.
Imports System.ComponentModel
Imports ADODB
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Empresa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Normalizes and checks the CNPJ/CPF box when it loses focus. Separators are stripped first,
    ''' so an already formatted value such as "12.345.678/0001-95" becomes 14 digits again and is
    ''' checked and formatted once more in the same way. The length alone picks the rule: 11 digits
    ''' go to CPF_Valido, 14 go to UtilitarioTexto.CnpjValido, and any other length is reported.
    ''' e.Cancel is never set here, so an invalid number shows the error icon but does not hold the
    ''' focus.
    ''' </summary>
    Private Sub txt_NrCNPJ_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrCNPJ.Validating
        Try
            ' Trim is used only for this empty test. The later length test works on the untrimmed
            ' text, so spaces count toward the 11 or 14 characters.
            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Número do CNPJ / CPF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' When the box holds the same text as txt_DescCampo, the value is left untouched
                ' and no error message is set.
                If txt_NrCNPJ.Text <> txt_DescCampo Then
                    txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, ".", "")
                    txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "/", "")
                    txt_NrCNPJ.Text = Replace(txt_NrCNPJ.Text, "-", "")
                    If Len(txt_NrCNPJ.Text) <> 14 And Len(txt_NrCNPJ.Text) <> 11 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "Informe um CNPJ ou CPF Válido..", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' Example: "12345678909" becomes "123.456.789-09" when CPF_Valido accepts
                        ' it. Mid is 1-based, so the pieces are characters 1-3, 4-6, 7-9 and
                        ' 10-11.
                        If Len(txt_NrCNPJ.Text) = 11 Then
                            If CPF_Valido(txt_NrCNPJ.Text) = True Then
                                txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 3) & "." & Mid(txt_NrCNPJ.Text, 4, 3) & "." & Mid(txt_NrCNPJ.Text, 7, 3) & "-" & Mid(txt_NrCNPJ.Text, 10, 2)
                                ' The success branches pass an empty message to Provider_Erro in
                                ' place of an error text.
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                ' The message quotes the stripped digits, because formatting
                                ' happens only on success.
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CPF Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                            End If
                        ElseIf Len(txt_NrCNPJ.Text) = 14 Then
                            If UtilitarioTexto.CnpjValido(txt_NrCNPJ.Text) = True Then
                                ' Example: "12345678000195" is cut into 2, 3, 3, 4 and 2
                                ' characters and becomes "12.345.678/0001-95".
                                txt_NrCNPJ.Text = Mid(txt_NrCNPJ.Text, 1, 2) & "." & Mid(txt_NrCNPJ.Text, 3, 3) & "." & Mid(txt_NrCNPJ.Text, 6, 3) & "/" & Mid(txt_NrCNPJ.Text, 9, 4) & "-" & Mid(txt_NrCNPJ.Text, 13, 2)
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "", ErrorIconAlignment.MiddleLeft)
                            Else
                                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número " & txt_NrCNPJ.Text & " é um CNPJ Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' The report joins the exception text with the handler's own name, taken by
            ' reflection, so it shows which event failed. The exception does not leave the
            ' handler.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDiasLibera_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDiasLibera_Venda.GotFocus
        ComFocus(Me, txt_NrDiasLibera_Venda, "Número de Dias para Liberar Crédito/Vendas para Clientes.", 1)
    End Sub

    Private Sub txt_NrDiasLibera_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDiasLibera_Venda.KeyPress
        ' The typed character's code goes through Numeros, and the code it returns becomes the
        ' character the box receives. Numeros therefore decides which keys reach the text. Every
        ' numeric box in this file uses this same line.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDiasLibera_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDiasLibera_Venda.LostFocus
        SemFocus(Me, txt_NrDiasLibera_Venda, 1)
    End Sub

    Private Sub btn_FluxogramaDePedidos_Click(sender As Object, e As EventArgs) Handles btn_FluxogramaDePedidos.Click
        ' The flowchart form opens only while lbl_Cod holds a number; otherwise the click does
        ' nothing.
        If IsNumeric(lbl_Cod.Text) Then Centra_Detalhamento(frm_Empresa_Fluxograma_Faturamento, 5)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            ' frm_Nome receives this form's name before the log search opens. Apart from the empty
            ' filter and two False flags, it is the only input given to that search.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ' txt_Codigo passes 0 to ComFocus where the other boxes pass 1, while SemFocus gets 1 for
        ' all of them.
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Loads a company by the code typed in the search box. A hit stores the code and calls
    ''' Localizar. A miss warns the user, empties the box and calls Novo(0). Neither branch sets
    ''' e.Cancel.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text <> txt_DescCampo Then
                If IsNumeric(txt_Codigo.Text) Then
                    Dim rsRegistro As New ADODB.Recordset
                    Dim ws_SQL_SELECT As String
                    ' The status text is set and DoEvents runs so the status bar repaints before
                    ' the blocking query.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                    Application.DoEvents()
                    With rsRegistro
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real number of rows,
                        ' which the test below relies on. With a server cursor ADO may report -1.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ws_SQL_SELECT = "SELECT CD_EMPRESA" + _
                                        " FROM DBO.TBL_EMPRESAS" + " WHERE (CD_EMPRESA = " & txt_Codigo.Text & ")"

                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsRegistro, ws_SQL_SELECT)
                        ws_SQL_SELECT = ""
                        ' Codigo_Pesquisado is assigned before Localizar runs, so it already holds
                        ' the found code when Localizar is entered.
                        If .RecordCount > 0 Then
                            Codigo_Pesquisado = .Fields("CD_EMPRESA").Value
                            Localizar()
                        Else
                            ' The warning states that the code is only for searching. After it,
                            ' focus goes back to the box only if the box is enabled, the text is
                            ' emptied, and Novo(0) runs.
                            MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                            If txt_Codigo.Enabled Then txt_Codigo.Focus()
                            txt_Codigo.Text = ""
                            Novo(0)
                        End If
                        .Close()
                    End With
                    rsRegistro = Nothing
                End If
                ' "Pronto." is written whenever the text differs from txt_DescCampo, even for
                ' non-numeric text where no query ran.
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        ' Unlike the other detail buttons, this one checks txt_Codigo instead of lbl_Cod, and it
        ' records the caller in frm_Chamou, not frm_Nome.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Chamou = Name
            Centra_Detalhamento(frm_Importar_Arquivos, 0)
        End If
    End Sub

    Private Sub btn_Fluxograma_Situacoes_Click(sender As Object, e As EventArgs) Handles btn_Fluxograma_Situacoes.Click
        If IsNumeric(lbl_Cod.Text) Then Centra_Detalhamento(frm_Empresa_Fluxograma_Situacoes, 5)
    End Sub

    Private Sub txt_Conta_CTB_Adto_Cliente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Adto_Cliente.GotFocus
        ComFocus(Me, txt_Conta_CTB_Adto_Cliente, "Código da Conta Contábil Juros de Recebimentos.", 1)
    End Sub

    Private Sub txt_Conta_CTB_Adto_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_CTB_Adto_Cliente.LostFocus
        SemFocus(Me, txt_Conta_CTB_Adto_Cliente, 1)
    End Sub

    Private Sub txt_Conta_CTB_Adto_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_Adto_Cliente.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as clicking the button.
            ' The KeyEventArgs is passed on as the click handler's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_CTB_Adto_Cliente_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Adto_Fornecedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_CTB_Adto_Fornecedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_CTB_Adto_Fornecedor_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_CTB_Adto_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_Adto_Cliente.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_CTB_Adto_Fornecedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_CTB_Adto_Fornecedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed account code to its description. The query is limited to the current
    ''' Codigo_Empresa and X_TIPO = 0, so a code that exists only for another company or another
    ''' X_TIPO counts as not found. A miss sets e.Cancel, which keeps the focus until a valid code
    ''' is entered or the box is left non-numeric. Non-numeric text, including an empty box, clears
    ''' the description and the error without a query.
    ''' </summary>
    Private Sub txt_Conta_CTB_Adto_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_Adto_Cliente.Validating
        Try
            If txt_Conta_CTB_Adto_Cliente.Text <> txt_DescCampo Then
                If IsNumeric(txt_Conta_CTB_Adto_Cliente.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Juros."
                    Application.DoEvents()
                    Dim rsRegistro As New ADODB.Recordset
                    Dim ws_SQL_SELECT As String
                    With rsRegistro
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ws_SQL_SELECT = "SELECT DS_CONTA" & _
                        " FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Adto_Cliente.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsRegistro, ws_SQL_SELECT)
                        ws_SQL_SELECT = ""
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adto_Cliente, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' The label shows the description only after a hit. A later
                            ' non-numeric entry clears it in the Else branch below.
                            lbl_Conta_CTB_Adto_Cliente.Text = .Fields("DS_CONTA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adto_Cliente, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rsRegistro = Nothing
                    frm_Principal.st_Status.Text = "Pronto."
                Else
                    lbl_Conta_CTB_Adto_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adto_Cliente, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the client-advance validation step for step, with the supplier box and label. A rule
    ''' change in one usually needs the same change in the other. The status text is also identical
    ''' in both.
    ''' </summary>
    Private Sub txt_Conta_CTB_Adto_Fornecedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_CTB_Adto_Fornecedor.Validating
        Try
            If txt_Conta_CTB_Adto_Fornecedor.Text <> txt_DescCampo Then
                If IsNumeric(txt_Conta_CTB_Adto_Fornecedor.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Juros."
                    Application.DoEvents()
                    Dim rsRegistro As New ADODB.Recordset
                    Dim ws_SQL_SELECT As String
                    With rsRegistro
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ws_SQL_SELECT = "SELECT DS_CONTA" & _
                        " FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB_Adto_Fornecedor.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsRegistro, ws_SQL_SELECT)
                        ws_SQL_SELECT = ""
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adto_Fornecedor, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Conta_CTB_Adto_Fornecedor.Text = .Fields("DS_CONTA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adto_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rsRegistro = Nothing
                    frm_Principal.st_Status.Text = "Pronto."
                Else
                    lbl_Conta_CTB_Adto_Fornecedor.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB_Adto_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Adto_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Adto_Cliente.Click
        Try
            ' The suffix is the only difference between this request and the supplier one, since
            ' both buttons open frm_PesqContabil_Plano_Contas with the same arguments.
            frm_Nome = Name & "_Adto_Cliente"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Adto_Fornecedor_Click(sender As Object, e As EventArgs) Handles btn_Conta_CTB_Adto_Fornecedor.Click
        Try
            frm_Nome = Name & "_Adto_Fornecedor"
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Conta_Adto_Cliente_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Conta_Adto_Cliente.SelectedValueChanged
        ' The client combo delegates to Configurar_Conta_Adiantamento, while the supplier combo
        ' below does its enabling inline.
        Configurar_Conta_Adiantamento()
    End Sub

    ''' <summary>
    ''' This handler also runs for cmb_Saldos_Custos_Orcados_Realizados, but it reads only
    ''' cmb_Conta_Adto_Fornecedor. A change in the other combo therefore just reapplies the current
    ''' supplier setting.
    ''' </summary>
    Private Sub cmb_Conta_Adto_Fornecedor_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Conta_Adto_Fornecedor.SelectedValueChanged, cmb_Saldos_Custos_Orcados_Realizados.SelectedValueChanged
        ' Index 1 is the only choice that enables the account box, its button and its caption. Any
        ' other index, including -1 when nothing is selected, disables them.
        If cmb_Conta_Adto_Fornecedor.SelectedIndex = 1 Then
            txt_Conta_CTB_Adto_Fornecedor.Enabled = True
            btn_Conta_CTB_Adto_Fornecedor.Enabled = True
            lab_Conta_CTB_Adto_Fornecedor.Enabled = True
        Else
            ' The code and description are emptied before the controls are disabled, so a code
            ' left from an earlier choice is not kept in a box that can no longer be edited.
            txt_Conta_CTB_Adto_Fornecedor.Text = ""
            lbl_Conta_CTB_Adto_Fornecedor.Text = ""
            txt_Conta_CTB_Adto_Fornecedor.Enabled = False
            btn_Conta_CTB_Adto_Fornecedor.Enabled = False
            lab_Conta_CTB_Adto_Fornecedor.Enabled = False
        End If
    End Sub

    Private Sub btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos_Click(sender As Object, e As EventArgs) Handles btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos.Click
        If IsNumeric(lbl_Cod.Text) Then Centra_Detalhamento(frm_Empresa_Configuracao_Imposto_Retido_CP, 5)
    End Sub

    Private Sub txt_Conta_Corrente_Tarifa_TEF_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Tarifa_TEF.GotFocus
        ComFocus(Me, txt_Conta_Corrente_Tarifa_TEF, "Código da Conta Corrente Tarifa TEF.", 1)
    End Sub

    Private Sub txt_Conta_Corrente_Tarifa_TEF_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_Tarifa_TEF.LostFocus
        SemFocus(Me, txt_Conta_Corrente_Tarifa_TEF, 1)
    End Sub

    Private Sub txt_Conta_Corrente_Tarifa_TEF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_Tarifa_TEF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Corrente_Tarifa_TEF_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_Tarifa_TEF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_Tarifa_TEF.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the account lookups, but reads TBL_FINANCEIRO_CONTA_CORRENTE by
    ''' code alone, with no company or X_TIPO filter, and shows DS_CONTA_CORRENTE. A miss also sets
    ''' e.Cancel, and non-numeric text clears the label.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Tarifa_TEF_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente_Tarifa_TEF.Validating
        Try
            If txt_Conta_Corrente_Tarifa_TEF.Text <> txt_DescCampo Then
                If IsNumeric(txt_Conta_Corrente_Tarifa_TEF.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil Tarifa TEF."
                    Application.DoEvents()
                    Dim rsRegistro As New ADODB.Recordset
                    Dim ws_SQL_SELECT As String
                    With rsRegistro
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ws_SQL_SELECT = "SELECT DS_CONTA_CORRENTE" & _
                        " FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_Tarifa_TEF.Text
                        Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsRegistro, ws_SQL_SELECT)
                        ws_SQL_SELECT = ""
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Tarifa_TEF, "Nenhuma Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Conta_Corrente_Tarifa_TEF.Text = .Fields("DS_CONTA_CORRENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Tarifa_TEF, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rsRegistro = Nothing
                    frm_Principal.st_Status.Text = "Pronto."
                Else
                    lbl_Conta_Corrente_Tarifa_TEF.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Tarifa_TEF, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_Tarifa_TEF_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_Tarifa_TEF.Click
        Try
            ' The suffix "_Tarifa_TEF" tags the request, and the checking-account search form
            ' opens instead of the chart-of-accounts one.
            frm_Nome = Name & "_Tarifa_TEF"
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_Tarifa_TEF_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_Tarifa_TEF.GotFocus
        ComFocus(Me, txt_Conta_Contabil_Tarifa_TEF, "Código da Conta Contábil Tarifa TEF.", 1)
    End Sub

    Private Sub txt_Conta_Contabil_Tarifa_TEF_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_Tarifa_TEF.LostFocus
        SemFocus(Me, txt_Conta_Contabil_Tarifa_TEF, 1)
    End Sub

    Private Sub txt_Conta_Contabil_Tarifa_TEF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil_Tarifa_TEF.KeyDown
        Try
            ' Applies the same search-key shortcut as the other lookup boxes, here calling the TEF
            ' ledger account's search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_Contabil_Tarifa_TEF_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_Tarifa_TEF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil_Tarifa_TEF.KeyPress
        ' The TEF ledger account box gets the same Numeros key filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
