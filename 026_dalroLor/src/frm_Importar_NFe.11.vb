' Handles input on the NF-e import form for several code fields (two CME natures, tax grid,
' warehouse, SPED observation) and the NF-e access key, plus the buttons that open search forms,
' link similar products and launch the recipient manifest. The numbered code fields each go
' through one cycle: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress passes each
' character through Numeros, and KeyDown on the Cd_Campo_Pesq key runs the field's search button.
' Validating then looks the code up through ADODB on the shared connection CnBanco and shows the
' description in the matching label. Search buttons set the shared frm_Nome value just before
' calling Centra_Pesquisa. Handlers wrapped in Try send any exception to Trata_Erros with the
' method name appended.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Importar_NFe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the out-of-state nature code in three cases. Empty text resets the error and label
    ''' without a query. Text equal to txt_DescCampo skips every check. Numeric text is looked up in
    ''' TBL_CME, and a miss sets e.Cancel so focus stays on the field until the code is corrected or
    ''' removed.
    ''' </summary>
    Private Sub txt_CME_FUF_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_CME_FUF.Validating
        Try
            If txt_CME_FUF.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                lbl_CME_FUF.Text = ""
            Else
                ' The whole text is compared; on a match the method leaves before touching the
                ' label or the error, so both keep whatever they showed before.
                If txt_CME_FUF.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_CME_FUF.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF."
                    ' DoEvents lets the status bar repaint the waiting message before the
                    ' synchronous query blocks the UI thread.
                    Call Application.DoEvents()

                    Dim rc As New Recordset
                    With rc
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes RecordCount return the real row count, which
                        ' the zero check below depends on; a server cursor may report -1, which
                        ' would fall into the found branch. ADO requires this property to be set
                        ' before the recordset is opened.
                        .CursorLocation = CursorLocationEnum.adUseClient

                        ' The typed code is appended without quotes, so it is compared as a
                        ' number. Because of the fixed CD_TRANSACAO and X_FATURAMENTO filters, a
                        ' code that exists in TBL_CME but fails those filters is reported as not
                        ' found.
                        Dim StrSQL As String = "SELECT " & _
                                                    "DS_CME " & _
                                                "FROM DBO.TBL_CME " & _
                                                "WHERE CD_CME = " & txt_CME_FUF.Text & " " & _
                                                "AND CD_TRANSACAO = 2 " & _
                                                "AND X_FATURAMENTO = 1"
                        ' rc already has its connection and cursor location when Abrir_RecordSet
                        ' receives it, along with the method and form names.
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc, StrSQL)
                        StrSQL = String.Empty

                        ' With zero rows the message is shown and e.Cancel keeps focus here;
                        ' otherwise the first row's DS_CME fills the label and the error is reset
                        ' to an empty message.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_CME_FUF.Text = .Fields("DS_CME").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rc = Nothing
                Else
                    ' Non-numeric text, e.g. a pasted "12a", clears the label and the error
                    ' without cancelling, so focus moves on with that text still in the box.
                    lbl_CME_FUF.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            ' Any exception thrown in the handler is reported through Trata_Erros instead of
            ' leaving Validating, and e.Cancel keeps whatever value it had at that point.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_FUF_Click(sender As Object, e As EventArgs) Handles btn_CME_FUF.Click
        Try
            ' Both CME buttons open frm_PesqCME with "frm_CME", False, False. The frm_Nome suffix
            ' is the only value that differs between the two searches: for a form named
            ' frm_Importar_NFe this one gives "frm_Importar_NFe_CME_FUF".
            frm_Nome = Me.Name & "_CME_FUF"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.GotFocus
        Call ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)
    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.LostFocus
        Call SemFocus(Me, txt_CME_DUF, 1)
    End Sub

    Private Sub txt_CME_DUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_DUF.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the same code as clicking the search
            ' button, passing the KeyEventArgs on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_CME_DUF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_DUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_DUF.KeyPress
        ' The character's code goes to Numeros and the returned code replaces the typed character;
        ' every code field here, including the NF-e key and SPED observation, uses this same
        ' filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Runs the same TBL_CME lookup with identical filters as the out-of-state field; only the text
    ''' box, label and status message differ, so the two queries stay identical only by hand.
    ''' </summary>
    Private Sub txt_CME_DUF_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_CME_DUF.Validating
        Try
            If txt_CME_DUF.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                lbl_CME_DUF.Text = ""
            Else
                If txt_CME_DUF.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_CME_DUF.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Dentro UF."
                    Call Application.DoEvents()

                    Dim rc As New Recordset
                    With rc
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient

                        Dim StrSQL As String = "SELECT " & _
                                                    "DS_CME " & _
                                                "FROM DBO.TBL_CME " & _
                                                "WHERE CD_CME = " & txt_CME_DUF.Text & " " & _
                                                "AND CD_TRANSACAO = 2 " & _
                                                "AND X_FATURAMENTO = 1"
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc, StrSQL)
                        StrSQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_CME_DUF.Text = .Fields("DS_CME").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rc = Nothing
                Else
                    lbl_CME_DUF.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click
        Try
            ' The suffix "_CME_DUF" is what separates this search from the out-of-state one, which
            ' passes the same form and arguments.
            frm_Nome = Me.Name & "_CME_DUF"
            Call Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_Tributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.GotFocus
        Call ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)
    End Sub

    Private Sub txt_Grade_Tributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_Grade_Tributaria.LostFocus
        Call SemFocus(Me, txt_Grade_Tributaria, 1)
    End Sub

    Private Sub txt_Grade_Tributaria_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Grade_Tributaria_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Grade_Tributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks the code up in TBL_GRADE_TRIBUTARIA by CD_GRADE alone, with no further filters. Empty
    ''' text clears the label and error without a query.
    ''' </summary>
    Private Sub txt_Grade_Tributaria_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Try
            If txt_Grade_Tributaria.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                lbl_Grade_Tributaria.Text = ""
            Else
                If txt_Grade_Tributaria.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_Grade_Tributaria.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
                    Call Application.DoEvents()

                    Dim rc As New Recordset
                    Dim StrSQL As String = ""
                    With rc
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        StrSQL = "SELECT DS_GRADE " & _
                                        "FROM DBO.TBL_GRADE_TRIBUTARIA " & _
                                        "WHERE CD_GRADE = " & txt_Grade_Tributaria.Text

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc, StrSQL)
                        StrSQL = String.Empty

                        ' For example, code 7 with no row gives RecordCount 0, shows "Nenhum
                        ' Registro com este Código." and keeps focus; a found row puts DS_GRADE in
                        ' the label.
                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Grade_Tributaria.Text = .Fields("DS_GRADE").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rc = Nothing
                Else
                    lbl_Grade_Tributaria.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Grade_Tributaria.Click
        Try
            frm_Nome = Me.Name & "_Grade_Tributaria"
            ' Uses the generic frm_PesqPadrao with "frm_Grade_Tributaria" as its second argument,
            ' where the CME fields use frm_PesqCME.
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        Call ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        Call SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    ''' <summary>
    ''' Of the fields here, only the warehouse sets a non-empty error message for empty text.
    ''' e.Cancel is not set in that branch, so the message is shown but focus can still leave the
    ''' empty field.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            If txt_Almoxarifado.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
            Else
                If txt_Almoxarifado.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_Almoxarifado.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                    Call Application.DoEvents()

                    Dim rc As New Recordset
                    Dim StrSQL As String = ""
                    With rc
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' The lookup is limited to the current Codigo_Empresa and Codigo_Filial,
                        ' so the same warehouse code registered under another company or branch is
                        ' reported as not found.
                        StrSQL = "SELECT " & _
                                        "DS_ALMOXARIFADO " & _
                                    "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " & _
                                    "WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " " & _
                                    "AND (CD_EMPRESA = " & Codigo_Empresa & ") " & _
                                    "AND (CD_FILIAL = " & Codigo_Filial & ")"

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc, StrSQL)
                        StrSQL = String.Empty

                        If .RecordCount = 0 Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                    End With
                    rc = Nothing
                Else
                    lbl_Almoxarifado.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            frm_Nome = Me.Name & "_Almoxarifado"
            ' Opens frm_PesqPadrao_Tres_Colunas with an empty second argument, so the
            ' "_Almoxarifado" suffix in frm_Nome is the only field-specific value set for this
            ' search.
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the similar-products form for all items. It runs only when dgv_Produtos has rows, sets
    ''' ChavesNFeSelecionadas to Nothing rather than a list, and calls Carrega_Grid_Itens once
    ''' Centra_Pesquisa returns.
    ''' </summary>
    Private Sub btn_Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes.Click
        If dgv_Produtos.RowCount > 0 Then
            ' Both similar-products buttons assign this property before opening the form, so
            ' whichever button ran last decides its value.
            frm_Importar_NFe_Produtos_Semelhantes.ChavesNFeSelecionadas = Nothing

            Call Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "", False, False)

            Call Carrega_Grid_Itens()
        End If
    End Sub

    Private Sub btn_Vincular_Produtos_Semelhantes_Selecionados_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes_Selecionados.Click
        If dgv_Produtos.RowCount > 0 Then
            ' Ending and committing the edit first makes a checkbox the user has just ticked
            ' count; without it the current cell's new state may not yet be in Value when the rows
            ' are read.
            dgv_Pesquisa.EndEdit()
            dgv_Pesquisa.CommitEdit(DataGridViewDataErrorContexts.Commit)

            ' Coleção de Chaves de NFe
            Dim chavesSelecionadas As New List(Of String)

            For Each row As DataGridViewRow In dgv_Pesquisa.Rows
                ' A row is taken only when it is not the new-row placeholder, X_IMPORTAR is not
                ' Nothing and CBool of it is True. For example, with one ticked row, one empty row
                ' and one unticked row, only the first row's key is added.
                If Not row.IsNewRow AndAlso row.Cells("X_IMPORTAR").Value IsNot Nothing AndAlso CBool(row.Cells("X_IMPORTAR").Value) Then
                    ' Adiciona a chave de acesso à coleção
                    chavesSelecionadas.Add(row.Cells("NR_CHAVE_NFE").Value.ToString())
                End If
            Next

            ' When nothing is ticked this is an empty list rather than Nothing, and the form is
            ' still opened.
            frm_Importar_NFe_Produtos_Semelhantes.ChavesNFeSelecionadas = chavesSelecionadas

            Call Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "", False, False)

            ' The item grid is reloaded after the similar-products form returns, the same as in
            ' the all-items button.
            Call Carrega_Grid_Itens()

        End If
    End Sub

    Private Sub txt_ObsSped_GotFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.GotFocus
        Call ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub

    Private Sub txt_ObsSped_LostFocus(sender As Object, e As EventArgs) Handles txt_OBSSped.LostFocus
        Call SemFocus(Me, txt_OBSSped, 1)
    End Sub

    Private Sub txt_ObsSped_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ObsSped_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBSSped.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_ObsSped_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This field has no separate empty-text branch. An empty box is not numeric, so it falls to
    ''' the Else that clears the label and error, and clearing the field is accepted without
    ''' cancelling.
    ''' </summary>
    Private Sub txt_ObsSped_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            If txt_OBSSped.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_OBSSped.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                Call Application.DoEvents()

                Dim rc As New Recordset
                With rc
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Looks up DS_MENSAGEM in TBL_MENSAGENS by code only; a miss cancels
                    ' validation like the other lookups.
                    Dim StrSQL As String = "SELECT DS_MENSAGEM FROM DBO.TBL_MENSAGENS WHERE CD_MENSAGEM = " & txt_OBSSped.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc, StrSQL)
                    StrSQL = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rc = Nothing
            Else
                lbl_OBSSped.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            frm_Nome = Me.Name & "_Mensagem"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Chave_NFE_GotFocus(sender As Object, e As EventArgs) Handles txt_Chave_NFE.GotFocus
        Call ComFocus(Me, txt_Chave_NFE, "Número da Chave da NF-e.", 0)
    End Sub

    Private Sub txt_Chave_NFE_LostFocus(sender As Object, e As EventArgs) Handles txt_Chave_NFE.LostFocus
        Call SemFocus(Me, txt_Chave_NFE, 1)
    End Sub

    Private Sub txt_Chave_NFE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Chave_NFE.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Checks only the length of the access key and never sets e.Cancel, so focus always moves on.
    ''' The error is reset first, and stays reset for whitespace-only text or text equal to
    ''' txt_DescCampo. Any other text whose length is not 44, e.g. 43 digits, gets the message.
    ''' </summary>
    Private Sub txt_Chave_NFE_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Chave_NFE.Validating
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "", ErrorIconAlignment.MiddleLeft)
        If txt_Chave_NFE.Text <> txt_DescCampo Then
            If Trim(txt_Chave_NFE.Text) <> "" Then
                ' Len counts the untrimmed text, while Trim is used only for the emptiness test,
                ' so leading or trailing spaces change the count.
                If Len(txt_Chave_NFE.Text) <> 44 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "Número da Chave da NF-e deve conter 44 números.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Chave_NFE, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the recipient manifest form only for a 44-character numeric key. A wrong length
    ''' returns silently with no message, while 44 characters that are not numeric reach the message
    ''' box.
    ''' </summary>
    Private Sub btn_Manifestar_NFE_Click(sender As Object, e As EventArgs) Handles btn_Manifestar_NFE.Click
        Try
            If Len(txt_Chave_NFE.Text) <> 44 Then
                Exit Sub
            End If

            If IsNumeric(txt_Chave_NFE.Text) Then
                frm_Nome = Me.Name
                ' If the manifest form reference is not yet disposed, it is disposed here before
                ' Centra_Detalhamento is called with it. frm_Nome holds this form's plain name,
                ' with no suffix.
                If Not frm_NFE_Manifesto_Destinatario.IsDisposed Then
                    Call frm_NFE_Manifesto_Destinatario.Dispose()
                End If
                Call Centra_Detalhamento(frm_NFE_Manifesto_Destinatario, 1)
            Else
                Call MsgBox("Chave da NF-e deve ser Informada para Lançamento de Manifesto Eletrônico!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
