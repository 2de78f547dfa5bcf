' Windows Forms event handlers for a dynamic "other notes" screen, split across partial class
' files. Lookup fields (carteira, payment form, invoice series) query ADO recordsets on the shared
' connection when they validate, show the description in a label, and keep focus while the code is
' unknown. Grid handlers for dgv_Nota open related forms through shared globals
' (codigo_Pesquisado, frm_Nome, frm_Chamou) that must be set before the child form opens. Other
' handlers send NF-e, print DANFE, and mark or unmark rows for sending.
Imports System.Text
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Servico.DocumentosEdoc

Partial Public Class frm_Outras_Notas_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Single empty-string constant used to clear labels, error-provider messages and the SQL
    ''' variable once a recordset is open.
    ''' </summary>
    Private Const Vazio As String = ""

    ''' <summary>
    ''' Looks up an active carteira by its numeric code during validation, fills lbl_Carteira on a
    ''' hit, and cancels validation on a miss so focus stays in the box.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' Text equal to txt_DescCampo returns at once, without querying and without changing
            ' the label or the error icon.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            ' The IsNumeric guard means the text can safely go into the SQL string and through
            ' CInt. Empty or non-numeric text takes the Else branch, which clears the label and
            ' the error so the user can leave the field blank.
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                ' DoEvents lets the status bar repaint the wait message before the query blocks
                ' the UI thread.
                Application.DoEvents()

                Dim RSet As New Recordset
                Dim sSQL As String

                RSet.ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO's RecordCount return the real row count, which
                ' the zero test below depends on; a server cursor may report -1.
                RSet.CursorLocation = CursorLocationEnum.adUseClient

                ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisCarteira builds the
                ' SQL text. Otherwise a direct query limited to X_ATIVO = 1 is used, so an
                ' inactive carteira counts as not found.
                If validarFiliaisCarteiraPagamento Then
                    sSQL = CStr(ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    sSQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RSet, sSQL)
                sSQL = Vazio

                ' Example: typing 12 where no active row exists gives RecordCount 0, so the error
                ' icon shows and e.Cancel keeps focus; a match writes DS_CARTEIRA into the label
                ' and clears the icon.
                If RSet.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Carteira.Text = RSet.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, Vazio, ErrorIconAlignment.MiddleLeft)
                End If
                RSet.Close()
                RSet = Nothing
            Else
                lbl_Carteira.Text = Vazio
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, Vazio, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            ' Errors are reported with the handler name from reflection and are not rethrown; if
            ' the failure comes before e.Cancel is set, validation completes and focus can leave
            ' the field.
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' frm_Nome is set before Centra_Pesquisa opens the shared search form, so the value,
            ' which differs per field (_Carteira, _FrPagto), is already in place when the search
            ' runs.
            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ' Passes the hint text for the payment form field to ComFocus when the box gains focus;
        ' SemFocus is the matching call on LostFocus.
        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Every typed character is replaced by the character whose code Numeros returns for it, so
        ' all input to this box passes through that function.
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key in the box runs the same search as clicking
            ' btn_FrPagto.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same validation flow as the carteira field, against payment forms. The filial check goes
    ''' through ValidarFiliaisFormaPagamento when validarFiliaisCarteiraPagamento is set.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()
                Dim RSet As New Recordset
                Dim sSQL As String

                RSet.ActiveConnection = ConexaoBd.CnBanco
                RSet.CursorLocation = CursorLocationEnum.adUseClient

                If validarFiliaisCarteiraPagamento Then
                    sSQL = CStr(ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False))
                Else
                    sSQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RSet, sSQL)
                sSQL = Vazio

                ' An empty result cancels validation and keeps focus; a hit writes
                ' DS_FORMA_PAGAMENTO into lbl_FrPagto and clears the error icon.
                If RSet.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = RSet.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, Vazio, ErrorIconAlignment.MiddleLeft)
                End If

                RSet.Close()
                RSet = Nothing

            Else
                lbl_FrPagto.Text = Vazio
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, Vazio, ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Abrir_LancamentoSelecionado_Click(sender As Object, e As EventArgs) Handles btn_Abrir_LancamentoSelecionado.Click
        ' The branch is chosen by the selected tab's caption, so these buttons act only while the
        ' tab text is exactly "Notas Fiscais"; any other tab does nothing.
        Dim Aba As String = Me.tab_Principal.SelectedTab.Text

        If Aba = "Notas Fiscais" Then
            ' The RowCount check keeps CurrentRow from being read on an empty grid.
            If dgv_Nota.RowCount > 0 Then
                codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                ' codigo_Pesquisado and frm_Nome are set before CentraMDIFilho so frm_Outras_Notas
                ' opens with the selected CD_LANCAMENTO already in the globals.
                frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
            End If
        End If
    End Sub

    Private Sub btn_brirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_brirCadastroDaEntidadeSelecionada.Click
        Dim Aba As String = Me.tab_Principal.SelectedTab.Text

        If Aba = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                ' Same pattern as the previous button, but it passes CD_CLIENTE and opens
                ' frm_Clientes.
                codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value
                frm_Nome = "CHAMOU_CADASTRO"
                Call CentraMDIFilho(frm_Principal, frm_Clientes, 0)
            End If
        End If
    End Sub

    Private Sub btn_AbrirHistoricoResumidoDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Click
        Dim Aba As String = Me.tab_Principal.SelectedTab.Text

        If Aba = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value
                ' The summary history form gets the caller through frm_Chamou instead of frm_Nome,
                ' with CD_CLIENTE in codigo_Pesquisado.
                frm_Chamou = Me.Name
                Call CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wired to btn_Faturar.Click despite its name; all the work is done by Gerar_Nota.
    ''' </summary>
    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Faturar.Click
        Call Gerar_Nota()
    End Sub

    ''' <summary>
    ''' A double-click on the grid behaves like btn_Abrir_LancamentoSelecionado, with no check of
    ''' the selected tab.
    ''' </summary>
    Private Sub dgv_Nota_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Nota.DoubleClick
        If dgv_Nota.RowCount > 0 Then
            codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
            frm_Nome = "CHAMOU_CADASTRO"
            Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
        End If
    End Sub

    ''' <summary>
    ''' Sends the current row's NF-e unless its return status is already 100, which the code treats
    ''' as already sent.
    ''' </summary>
    Private Sub mnu_Nota_TransmitirNFe_Click(sender As Object, e As EventArgs) Handles mnu_Nota_TransmitirNFe.Click
        Dim XmlRetorno As New Text.StringBuilder
        Dim ChaveNFE As String
        If dgv_Nota.RowCount > 0 Then
            ' A null status falls through to Gera_NFe, so rows that were never sent are always
            ' transmitted.
            If Not IsDBNull(CType(dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value, Object)) Then
                If dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = 100 Then
                    ' For status 100 the user is only offered a DANFE print. The default button is
                    ' No, and the handler exits whatever the answer, so the note is never sent
                    ' twice from here.
                    If MsgBox("NF-e já Trasmitida!" & vbNewLine & "Deseja Imprimir a Danfe?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        ChaveNFE = ""
                        ' A null NR_CHAVE_NFE is passed to Relatorio_Danfe as an empty string
                        ' rather than DBNull.
                        If Not IsDBNull(CType(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, Object)) Then
                            ChaveNFE = CStr(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value)
                        End If
                        Call Relatorio_Danfe(ChaveNFE, CStr(dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value), CStr(dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value))
                    End If
                    Exit Sub
                End If
            End If

            ' Gera_NFe gets the document number, lancamento code, grid row index and True, and
            ' appends any return text to XmlRetorno.
            Call Gera_NFe(CStr(dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value), CStr(dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value), dgv_Nota.CurrentRow.Index, True, XmlRetorno)

            ' Any non-blank return text is shown as-is. With no text, the success message appears
            ' only when dadosIntegracao.integrarAutomaticamente is set; otherwise the handler ends
            ' silently.
            If XmlRetorno.ToString().Trim().Length > 0 Then

                MsgBox(XmlRetorno.ToString(), MsgBoxStyle.Information, "Atenção")

            Else
                If dadosIntegracao.integrarAutomaticamente Then MsgBox("Documentos enviados com sucesso!", MsgBoxStyle.Information, "Sucesso")
            End If
        End If
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sends the key named by Busca_Descricao_Tecla(Cd_Pesquisar), wrapped in braces in
            ' SendKeys syntax, so the search runs through the form's key handling as if the user
            ' pressed it.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
            Exit Sub
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Nota_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Nota.CellContentClick
        Try
            ' EndEdit commits any pending cell edit before the cell values are read.
            dgv_Nota.EndEdit()

            Dim Nome_Coluna As String = dgv_Nota.Columns(e.ColumnIndex).Name

            ' Only the BTN_VISUALIZAR_FALHA_VALIDACAO column reacts. Its labels "Falha NF-e" and
            ' "Falha NFS-e" show DS_ERRO_VALIDACAO; any other value, such as "-", reports that
            ' there is no failure.
            If Nome_Coluna = "BTN_VISUALIZAR_FALHA_VALIDACAO" Then

                If dgv_Nota.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Falha NF-e" Then

                    MsgBox(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ElseIf dgv_Nota.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Falha NFS-e" Then

                    MsgBox(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Else

                    MsgBox("Nenhuma Falha de Validação!", MsgBoxStyle.Information, My.Application.Info.Title)

                End If

            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After a header click, the failure labels are applied again from Vetor_Falha_NFe by position.
    ''' Element i belongs to grid row i, so the array order must match the row order.
    ''' </summary>
    Private Sub dgv_Nota_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_Nota.ColumnHeaderMouseClick
        Try
            If dgv_Nota.RowCount <= 0 Then Exit Sub

            If Vetor_Falha_NFe.Length > 0 Then
                If dgv_Nota.RowCount > 0 Then
                    ' Example: if Vetor_Falha_NFe(2) holds a message, row 2 gets "Falha NF-e" with
                    ' that message in DS_ERRO_VALIDACAO, and the button column becomes visible; a
                    ' Nothing entry gives "-".
                    For Controle As Integer = 0 To Vetor_Falha_NFe.Length - 1
                        If Vetor_Falha_NFe(Controle) <> Nothing Then
                            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True
                            dgv_Nota.Rows(Controle).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NF-e"
                            dgv_Nota.Rows(Controle).Cells("DS_ERRO_VALIDACAO").Value = Vetor_Falha_NFe(Controle)
                        Else
                            dgv_Nota.Rows(Controle).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "-"
                        End If
                    Next
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try
            If dgv_Nota.RowCount <= 0 Then Exit Sub
            ' The status text and DoEvents let the wait message paint before the loop runs.
            frm_Principal.st_Status.Text = "Aguarde... Marcando Registros."
            Application.DoEvents()

            ' Sets X_TRANSMITIR to True on every row, including rows that were already marked;
            ' btn_Nenhum_Click sets it to False the same way.
            For Item As Integer = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(Item).Cells("X_TRANSMITIR").Value = True
            Next

            Application.DoEvents()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try
            If dgv_Nota.RowCount <= 0 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Registros."
            Application.DoEvents()

            For Item As Integer = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(Item).Cells("X_TRANSMITIR").Value = False
            Next

            Application.DoEvents()

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus
        Call ComFocus(Me, txt_SerieNF, "Código da Série da NF.", 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SerieNF_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the series code against TBL_EMPRESAS_FILIAIS_SERIE_NOTAS for the current
    ''' Codigo_Filial and Codigo_Empresa.
    ''' </summary>
    Private Sub txt_SerieNF_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try

            If txt_SerieNF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SerieNF.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."

                Application.DoEvents()

                Dim RSet As New Recordset
                Dim sSQL As String

                With RSet

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The query is limited to the logged filial and empresa, so a series code that
                    ' exists only under another branch is reported as not found and keeps focus.
                    sSQL = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & CStr(Codigo_Filial) & " AND CD_EMPRESA = " & CStr(Codigo_Empresa) & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, RSet, sSQL)
                    sSQL = Vazio

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SerieNF.Text = .Fields("DS_SERIE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, Vazio, ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The recordset is closed inside the With block and released after it, only on
                    ' the path where no error was raised.
                    .Close()

                End With

                RSet = Nothing

            Else
                lbl_SerieNF.Text = Vazio
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, Vazio, ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SerieNF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            ' Unlike the carteira and payment searches, frm_Nome gets the bare form name, and a
            ' dedicated series search form is opened.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Danfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Danfe.Click
        Try

            ' Returns early on an empty grid so CurrentRow is never read without a row.
            If dgv_Nota.RowCount <= 0 Then Exit Sub

            Dim ChaveNFE As String = ""

            If Not IsDBNull(CType(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value, Object)) Then
                ChaveNFE = CStr(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value)
            End If

            ' DANFE is printed only for status 100; any other status does nothing and shows no
            ' message.
            If dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = 100 Then
                Call Relatorio_Danfe(ChaveNFE, CStr(dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value), CStr(dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value))
            End If

        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Nota_Fiscal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Nota_Fiscal.Click
        ' Printing the nota fiscal is done entirely by Relatorio, with no row or status check
        ' here.
        Call Relatorio()
    End Sub

    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        Call ComFocus(Me, txt_Regiao, "Código da Região.", 1)
    End Sub

    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        Call SemFocus(Me, txt_Regiao, 1)
    End Sub

    ''' <summary>
    ''' The search key in the region box triggers btn_Regiao_Click, the same shortcut pattern as the
    ''' other lookup fields.
    ''' </summary>
    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Regiao_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                         "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Region input goes through the same Numeros character filter as the payment and series
    ''' fields.
    ''' </summary>
    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress
        e.KeyChar = System.Convert.ToChar(Numeros(System.Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
