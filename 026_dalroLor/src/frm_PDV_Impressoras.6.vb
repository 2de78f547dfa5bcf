' Handles the field events of the printer record form: focus hooks that hand each field a prompt
' to ComFocus and release it through SemFocus, key filters that pass typed characters through
' Numeros, and Validating handlers for required values. Code fields are looked up over the shared
' CnBanco connection with a client-side ADODB recordset, and the found description is copied into
' the matching label. Results are signalled through frm_Principal's ErrorProvider, whose status
' bar also shows progress. Lookup buttons store a caller name in Variaveis.frm_Nome before
' Centra_Pesquisa opens a search form, and the search key in a code field runs the same button
' handler.
Partial Public Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

#Region "Flowlayout"
    ''' <summary>
    ''' A positive value clears the icon, and Formata_Campos runs afterwards in every case, also
    ''' for a cleared field.
    ''' </summary>
    Private Sub txt_VlSolicitar_Sangria_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlSolicitar_Sangria.Validating
        Try
            ' AndAlso makes the comparison with zero run only after IsNumeric succeeds, so the
            ' late-bound conversion of the text to a number cannot throw on text such as "abc"; a
            ' zero, negative or non-numeric value leaves the current icon as it is.
            If IsNumeric(txt_VlSolicitar_Sangria.Text) AndAlso txt_VlSolicitar_Sangria.Text > 0 Then
                ' Passing an empty message to Provider_Erro is how every handler in this form
                ' clears a field's error icon.
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlSolicitar_Sangria, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()
        Catch ex As Exception
            ' Handlers report failures the same way: the exception message plus the running
            ' method's name, read through reflection, and the form name go to Trata_Erros instead
            ' of letting the exception reach the event loop.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Marca.GotFocus
        ' Only the model, supplier and cash-register number fields pass 1 as the last argument to
        ' ComFocus; the other fields in this form pass 0.
        Call ComFocus(Me, Me.txt_Marca, "Código do Modelo.", 1)
    End Sub

    Private Sub txt_Marca_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Marca.LostFocus
        ' Every LostFocus handler here passes 1 to SemFocus, whatever value its GotFocus handler
        ' gave ComFocus.
        Call SemFocus(Me, Me.txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' The key's character code goes through Numeros and the returned code replaces the typed
        ' character, so the textbox receives what Numeros maps the key to rather than the key
        ' itself.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Marca_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as clicking the button;
            ' the click handler reads neither argument, so forwarding the textbox and the key
            ' event arguments has no effect on it.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            ' An empty code marks the field as required and clears the description label, but
            ' e.Cancel stays False, so focus can still leave the field.
            If txt_Marca.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "Código do Modelo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Marca.Text = ""
            ElseIf txt_Marca.Text <> Variaveis.txt_DescCampo Then
                ' The query runs only for numeric text, which is also the only text concatenated
                ' into the SQL below.
                If IsNumeric(txt_Marca.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo."
                    ' DoEvents lets the status bar repaint the wait message before the query
                    ' blocks the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        Try
                        ' 3 is adUseClient; with a client-side cursor the rows are fetched
                        ' locally, so RecordCount gives the real row count tested below instead of
                        ' -1.
                        .CursorLocation = 3
                        Dim sel As String = "SELECT DS_MODELO" _
                                          & " FROM DBO.TBL_PDV_IMPRESSORAS_MODELOS" _
                                          & " WHERE CD_MODELO = " & txt_Marca.Text
                        ' Abrir_RecordSet receives the method and form names with the recordset
                        ' and the query, and .RecordCount is read right after it returns.
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sel)
                        sel = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            ' Cancelling holds focus in the field until a code present in the
                            ' model table is typed.
                            e.Cancel = True
                        Else
                            ' For example, typing 5 where the row for CD_MODELO 5 has DS_MODELO
                            ' "Model A" puts "Model A" in the label and clears the icon.
                            Me.lbl_Marca.Text = .Fields("DS_MODELO").Value
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        ' The recordset is closed and released on both the found and not-found
                        ' paths, and also when an exception is thrown.
                        Finally
                        Fechar_Recordset(Rst)
                        Rst = Nothing
                        End Try
                    End With
                Else
                    ' Non-numeric text clears label and icon without a query; the supplier and
                    ' current-account fields instead show their required message in this case.
                    Me.lbl_Marca.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(sender As System.Object, e As System.EventArgs) Handles btn_Marca.Click
        Try
            ' The stored name is this form's name plus a suffix that differs for each lookup
            ' button, and it is set before Centra_Pesquisa so the value is already in place during
            ' that call.
            Variaveis.frm_Nome = Me.Name & "_Impressoras_Modelo"
            ' The model search uses the generic search form with an empty second argument, whereas
            ' the supplier search passes a form name there.
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtAquisicao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_DtAquisicao.GotFocus
        Call ComFocus(Me, Me.txt_DtAquisicao, "Data de Aquisição.", 0)
    End Sub

    Private Sub txt_DtAquisicao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_DtAquisicao.LostFocus
        Call SemFocus(Me, Me.txt_DtAquisicao, 1)
    End Sub


    Private Sub txt_DtAquisicao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtAquisicao.KeyPress
        ' The date field uses the same Numeros key filter as the code fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtAquisicao_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtAquisicao.Validating
        Try
            ' Empty text marks the date as required and exits without cancelling, so the code
            ' below only ever sees non-empty text.
            If txt_DtAquisicao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtAquisicao, "A Data de Aquisição é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text made only of spaces passes the empty test above but fails this one, so it
            ' neither reaches Format_Data nor changes the icon.
            If Trim(txt_DtAquisicao.Text) <> "" Then
                ' Format_Data receives the textbox as well as its text and returns a Boolean; only
                ' a False result cancels, holding focus in the date field.
                If Not Format_Data(txt_DtAquisicao, txt_DtAquisicao.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fornecedor_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor.GotFocus
        Call ComFocus(Me, Me.txt_Fornecedor, "Código do Fornecedor.", 1)
    End Sub

    Private Sub txt_Fornecedor_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Fornecedor.LostFocus
        Call SemFocus(Me, Me.txt_Fornecedor, 1)
    End Sub

    Private Sub txt_Fornecedor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Fornecedor_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fornecedor_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Fornecedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        Try
            ' Same pattern as the model field: empty text is required, DescCampo text is skipped,
            ' numeric text is looked up.
            If txt_Fornecedor.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Fornecedor.Text = ""
            ElseIf txt_Fornecedor.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Fornecedor.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                        ' The text from Get_Filtro_Entidade_Filial(Me) is appended straight after
                        ' the code condition, so it has to read as a continuation of the WHERE
                        ' clause, or be empty, for the query to stay valid.
                        Dim sel As String = "SELECT CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, DS_CIDADE, DS_UF" _
                                         & " FROM DBO.SEL_FORNECEDORES" _
                                         & " WHERE CD_ENTIDADE = " & txt_Fornecedor.Text _
                                         & Get_Filtro_Entidade_Filial(Me)
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sel)
                        sel = String.Empty
                        ' No matching supplier, including one excluded by the appended filter,
                        ' holds focus in the field through e.Cancel.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            ' Four columns are joined; a row with DS_ENTIDADE "Name", NR_CPFCNPJ
                            ' "12345", DS_CIDADE "Town" and DS_UF "UF" shows "Name  CNPJ: 12345  -
                            ' Town/UF".
                            Me.lbl_Fornecedor.Text = .Fields("DS_ENTIDADE").Value & "  CNPJ: " & .Fields("NR_CPFCNPJ").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst = Nothing
                    End With
                Else
                    Me.lbl_Fornecedor.Text = ""
                    ' Non-numeric supplier text counts as missing: the label is cleared and the
                    ' required message shown, without cancelling.
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "Código do Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Fornecedor_Click(sender As System.Object, e As System.EventArgs) Handles btn_Fornecedor.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Fornecedor"
            ' The supplier search opens the entity search form and passes "frm_Fornecedor" as its
            ' second argument.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Local_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Local.GotFocus
        ' Location, serial number, model, type and notes are free-text fields with no key filter.
        Call ComFocus(Me, Me.txt_Local, "Local de Funcionamento da Impressora.", 0)
    End Sub

    Private Sub txt_Local_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Local.LostFocus
        Call SemFocus(Me, Me.txt_Local, 1)
    End Sub

    Private Sub txt_NrSerie_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrSerie.GotFocus
        Call ComFocus(Me, Me.txt_NrSerie, "Número de Série da Impressora.", 0)
    End Sub


    Private Sub txt_NrSerie_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrSerie.LostFocus
        Call SemFocus(Me, Me.txt_NrSerie, 1)
    End Sub


    Private Sub txt_Modelo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Modelo.GotFocus
        Call ComFocus(Me, Me.txt_Modelo, "Modelo da Impressora.", 0)
    End Sub


    Private Sub txt_Modelo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Modelo.LostFocus
        Call SemFocus(Me, Me.txt_Modelo, 1)
    End Sub


    ''' <summary>
    ''' Model and type only check for empty text; any other value clears the icon, and neither
    ''' handler cancels, so focus can leave with the message still shown.
    ''' </summary>
    Private Sub txt_Modelo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Modelo.Validating
        If txt_Modelo.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Modelo, "Modelo da ECF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Modelo, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub


    Private Sub txt_Tipo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo.GotFocus
        Call ComFocus(Me, Me.txt_Tipo, "Tipo da Impressora.", 0)
    End Sub


    Private Sub txt_Tipo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo.LostFocus
        Call SemFocus(Me, Me.txt_Tipo, 1)
    End Sub


    Private Sub txt_Tipo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo.Validating
        If txt_Tipo.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo, "Tipo da ECF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub


    Private Sub txt_OBS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, Me.txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, Me.txt_OBS, 1)
    End Sub

    Private Sub txt_NrCaixa_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrCaixa.GotFocus
        Call ComFocus(Me, Me.txt_NrCaixa, "Número do Caixa.", 1)
    End Sub

    Private Sub txt_NrCaixa_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrCaixa.LostFocus
        Call SemFocus(Me, Me.txt_NrCaixa, 1)
    End Sub

    Private Sub txt_NrCaixa_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCaixa.KeyPress
        ' The cash-register number is filtered through Numeros like the code fields, but no
        ' database lookup is attached to it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrCaixa_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrCaixa.Validating
        Try
            ' Text equal to Variaveis.txt_DescCampo leaves the icon untouched; otherwise any
            ' non-numeric text, empty included, gets the required message and numeric text clears
            ' it, and focus is never held.
            If txt_NrCaixa.Text = Variaveis.txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_NrCaixa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrCaixa, "Número do Caixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NrCaixa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history search opens only while lbl_Cod holds a numeric code, and it stores
        ' the bare form name without the suffix the lookup buttons add.
        If IsNumeric(lbl_Cod.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

#Region "Layout Fiscal"
    Private Sub txt_Conta_Corrente_PDV_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_PDV.GotFocus
        Call ComFocus(Me, Me.txt_Conta_Corrente_PDV, "Código da Conta Corrente de Recebimentos PDV.", 0)
    End Sub

    Private Sub txt_Conta_Corrente_PDV_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente_PDV.LostFocus
        Call SemFocus(Me, Me.txt_Conta_Corrente_PDV, 1)
    End Sub

    Private Sub txt_Conta_Corrente_PDV_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente_PDV.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_PDV_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Corrente_PDV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente_PDV.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Corrente_PDV_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Corrente_PDV.Validating
        Try
            ' Empty text makes the current account required and clears its label, without
            ' cancelling.
            If txt_Conta_Corrente_PDV.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Corrente_PDV, "Código da Conta Corrente PDV é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Conta_Corrente_PDV.Text = ""
            ElseIf txt_Conta_Corrente_PDV.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Conta_Corrente_PDV.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente PDV."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                        ' The current-account lookup filters on the code alone, with no company or
                        ' branch condition.
                        Dim sel As String = "SELECT DS_CONTA_CORRENTE" _
                                          & " FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE" _
                                          & " WHERE CD_CONTA_CORRENTE = " & txt_Conta_Corrente_PDV.Text
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sel)
                        sel = String.Empty
                        ' A code missing from the account table cancels validation, keeping focus
                        ' in the field.
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Corrente_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            Me.lbl_Conta_Corrente_PDV.Text = .Fields("DS_CONTA_CORRENTE").Value
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Corrente_PDV, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst = Nothing
                    End With
                Else
                    Me.lbl_Conta_Corrente_PDV.Text = ""
                    ' Non-numeric text is treated like a missing code: the label is cleared and
                    ' the required message shown.
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Corrente_PDV, "Código da Conta Corrente PDV é Obrigatório", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Corrente_PDV_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente_PDV.Click
        Try
            ' The suffix here is "_Conta_Corrente_PDV_Impressoras", while the ledger-account
            ' button below adds "_Conta_Contabil_PDV".
            Variaveis.frm_Nome = Me.Name & "_Conta_Corrente_PDV_Impressoras"
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_PDV_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_PDV.GotFocus
        Call ComFocus(Me, Me.txt_Conta_Contabil_PDV, "Código da Conta Contábil de Recebimentos PDV.", 0)
    End Sub

    Private Sub txt_Conta_Contabil_PDV_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil_PDV.LostFocus
        Call SemFocus(Me, Me.txt_Conta_Contabil_PDV, 1)
    End Sub

    Private Sub txt_Conta_Contabil_PDV_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil_PDV.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Contabil_PDV_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Contabil_PDV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil_PDV.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Contabil_PDV_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_PDV.Validating
        Try
            ' There is no separate empty check here: empty text is not numeric, so it reaches the
            ' Else branch, which clears label and icon and lets the field stay blank.
            If txt_Conta_Contabil_PDV.Text <> Variaveis.txt_DescCampo Then
                If IsNumeric(txt_Conta_Contabil_PDV.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil PDV."
                    System.Windows.Forms.Application.DoEvents()
                    Dim Rst As New ADODB.Recordset
                    With Rst
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                        ' The match also requires the account to belong to Codigo_Empresa and to
                        ' have X_TIPO equal to 0, so a code that exists only under another company
                        ' or another X_TIPO value is reported as not found and holds focus.
                        Dim sel As String = "SELECT DS_CONTA" _
                                          & " FROM DBO.TBL_CONTABIL_PLANO_CONTAS" _
                                          & " WHERE CD_CONTA = " & txt_Conta_Contabil_PDV.Text _
                                          & " AND CD_EMPRESA = " & Codigo_Empresa _
                                          & " AND X_TIPO = 0"
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, sel)
                        sel = String.Empty
                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil_PDV, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            Me.lbl_Conta_Contabil_PDV.Text = .Fields("DS_CONTA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil_PDV, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst = Nothing
                    End With
                Else
                    ' Non-numeric or empty text clears the label and icon instead of showing a
                    ' required message.
                    Me.lbl_Conta_Contabil_PDV.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil_PDV, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Contabil_PDV_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil_PDV.Click
        Try
            Variaveis.frm_Nome = Me.Name & "_Conta_Contabil_PDV"
            ' The ledger-account search opens the chart-of-accounts search form with an empty
            ' second argument.
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_PDV_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_PDV.GotFocus
        ' The cash-receipt history field has focus hooks only; no key filter, search key or
        ' validation is attached to it in this form.
        Call ComFocus(Me, Me.txt_Historico_PDV, "Código do Histórico de Recebimentos à Vista.", 0)
    End Sub

    Private Sub txt_Historico_PDV_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_PDV.LostFocus
        Call SemFocus(Me, Me.txt_Historico_PDV, 1)
    End Sub
#End Region

End Class
