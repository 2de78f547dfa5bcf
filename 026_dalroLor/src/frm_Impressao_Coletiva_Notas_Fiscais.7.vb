' Event handlers for a form that lists fiscal notes in dgv_Nota, filters them by series, region
' and seller, and prints or emails the rows that are marked. The series, region and seller boxes
' each check the typed code against a database table through an ADODB recordset opened by
' Procedures.Abrir_RecordSet, and each has a lookup button that opens a search form. The form-wide
' flag X_Serie_NFSE decides whether rows are treated as NF-e or NFS-e when failure labels are
' shown and a single note is printed. Vetor_Falha_NFe holds one validation message per grid row
' position. listaLancamentos collects the launch codes of the marked rows before frm_Email is
' opened.
Imports ADODB
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports System.ComponentModel
Imports Mivorio.Empresarial.Conexao.BD
Imports Mivorio.Empresarial.Repositorio.Movimento

Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

#Region "Events"
    ''' <summary>
    ''' Shows a validation message when the failure button cell is clicked. The text in the clicked
    ''' cell picks the message: "Falha NF-e" and "Falha NFS-e" show the DS_ERRO_VALIDACAO text of
    ''' the current row. Any other value, including the "-" written by the header handler, shows a
    ''' no-failure notice.
    ''' </summary>
    Private Sub dgv_Nota_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Nota.CellContentClick
        Try

            ' Clicks on content in any other column are ignored here.
            If dgv_Nota.Columns(e.ColumnIndex).Name = "BTN_VISUALIZAR_FALHA_VALIDACAO" Then
                If dgv_Nota.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Falha NF-e" Then
                    MsgBox(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ElseIf dgv_Nota.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "Falha NFS-e" Then
                    MsgBox(dgv_Nota.CurrentRow.Cells("DS_ERRO_VALIDACAO").Value, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Else
                    MsgBox("Nenhuma Falha de Validação!", MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            End If

        Catch ex As Exception
            ' Every handler reports errors the same way, sending the message and the handler name
            ' (found through reflection) to Trata_Erros together with the form name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the failure labels from Vetor_Falha_NFe back into the grid after a header click.
    ''' Entry N always labels row N by position, so after a header click the labels follow the row
    ''' position, not the note that produced the message.
    ''' </summary>
    Private Sub dgv_Nota_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgv_Nota.ColumnHeaderMouseClick
        Try

            If dgv_Nota.RowCount <= 0 Then Exit Sub

            ' An empty array leaves the button column and its cells as they are.
            If Vetor_Falha_NFe.Length > 0 Then
                If dgv_Nota.RowCount > 0 Then

                    ' Each array index addresses dgv_Nota.Rows(N) directly, so the array must not
                    ' have more entries than the grid has rows.
                    For N = 0 To Vetor_Falha_NFe.Length - 1
                        If Vetor_Falha_NFe(N) <> Nothing Then

                            ' The button column becomes visible as soon as any row has a failure.
                            ' It is never hidden again here.
                            dgv_Nota.Columns("BTN_VISUALIZAR_FALHA_VALIDACAO").Visible = True

                            ' The label comes from the form-wide series flag, so every failed row
                            ' gets the same label in a single pass.
                            If X_Serie_NFSE = False Then
                                dgv_Nota.Rows(N).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NF-e"
                            Else
                                dgv_Nota.Rows(N).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "Falha NFS-e"
                            End If

                            dgv_Nota.Rows(N).Cells("DS_ERRO_VALIDACAO").Value = Vetor_Falha_NFe(N)

                        Else
                            ' The "-" value makes the click handler show the no-failure notice for
                            ' this row.
                            dgv_Nota.Rows(N).Cells("BTN_VISUALIZAR_FALHA_VALIDACAO").Value = "-"
                        End If
                    Next

                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Marks every row for printing by setting X_IMPRIMIR to True. DoEvents runs before the loop so
    ''' the status text can repaint first.
    ''' </summary>
    Private Sub btn_Todos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Todos.Click
        Try

            If dgv_Nota.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Marcando Registros."
            Application.DoEvents()

            For i = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = True
            Next

            Application.DoEvents()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the mark-all handler, clearing X_IMPRIMIR on every row.
    ''' </summary>
    Private Sub btn_Nenhum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Nenhum.Click
        Try

            If dgv_Nota.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Registros."
            Application.DoEvents()

            For i = 0 To dgv_Nota.RowCount - 1
                dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = False
            Next

            Application.DoEvents()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The series, region and seller boxes all share the same GotFocus and LostFocus pattern:
    ''' ComFocus gets a hint text and SemFocus undoes it, both with the value 1.
    ''' </summary>
    Private Sub txt_SerieNF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.GotFocus
        Dim Alerta As String = "Código da Série da NF."
        ComFocus(Me, txt_SerieNF, Alerta, 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SerieNF.LostFocus
        SemFocus(Me, txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        ' Each typed character is replaced by the result of Funcoes.Numeros applied to its
        ' character code. The region and seller boxes use the same filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try
            ' Pressing the key stored in Variaveis.Cd_Campo_Pesq opens the same lookup as the
            ' series button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_SerieNF_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SerieNF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_SerieNF.Validating
        Try

            ' Text that is not numeric, including an empty box, is cleared and flagged. Validation
            ' is not cancelled, so focus can still leave the box.
            If IsNumeric(txt_SerieNF.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                txt_SerieNF.Text = ""
                Exit Sub
            End If

            ' The value in Variaveis.txt_DescCampo is passed through without a lookup. This check
            ' is only reached once the text is numeric.
            If txt_SerieNF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_SerieNF.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Nota Fiscal."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String = ""

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO return the real RecordCount after the open. A
                    ' forward-only server cursor would report -1, and the zero test below would
                    ' then fail to detect a missing series.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The series must belong to the current company and branch and must be active,
                    ' so a code that exists only for another branch counts as not found.
                    Sql = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = " & txt_SerieNF.Text & " AND CD_FILIAL = " & Variaveis.Codigo_Filial & " AND " & _
                    "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND X_ATIVO = 1"

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' When no series is found, X_Serie_NFSE is reset to False and e.Cancel keeps
                    ' focus in the box until a valid code is typed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        X_Serie_NFSE = False
                        e.Cancel = True
                    Else
                        ' When the series is found, its description fills the label, the error
                        ' icon is cleared, and Verifica_Serie_NF runs, just as it does after the
                        ' lookup button.
                        lbl_SerieNF.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)

                        Verifica_Serie_NF()

                    End If

                    .Close()
                End With

                ' The recordset is closed first and then its reference is dropped, on every path
                ' through the numeric branch.
                Rst = Nothing

            Else
                lbl_SerieNF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "Código da Série da NF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores this form's name in Variaveis.frm_Nome before opening the series search form, then
    ''' calls Verifica_Serie_NF once Centra_Pesquisa returns.
    ''' </summary>
    Private Sub btn_SerieNF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SerieNF.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
            Verifica_Serie_NF()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints only the current row. An NF-e needs CD_STATUS_NFE_RETORNO = 100 and an NFS-e needs
    ''' CD_STATUS_NFSE = 4. Any other status does nothing and shows no message.
    ''' </summary>
    Private Sub btn_Imprimir_Danfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Danfe.Click
        Try

            If dgv_Nota.RowCount <= 0 Then Exit Sub

            Dim NR_CHAVE_NFE As String = ""

            ' The key is left empty when NR_CHAVE_NFE is DBNull, so Relatorio_Danfe always
            ' receives a string.
            If IsDBNull(dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value) = False Then
                NR_CHAVE_NFE = dgv_Nota.CurrentRow.Cells("NR_CHAVE_NFE").Value
            End If

            If X_Serie_NFSE = False Then
                '   *** NFE ***
                If dgv_Nota.CurrentRow.Cells("CD_STATUS_NFE_RETORNO").Value = 100 Then
                    Relatorio_Danfe(NR_CHAVE_NFE, dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value, dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value)
                End If
            Else
                '   *** NFSE ***
                If dgv_Nota.CurrentRow.Cells("CD_STATUS_NFSE").Value = 4 Then
                    Relatorio_RPS(dgv_Nota.CurrentRow.Cells("NR_DOCUMENTO").Value, _
                    dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value, _
                    dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Nota_Fiscal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir_Nota_Fiscal.Click
        Relatorio()
    End Sub

    Private Sub txt_Regiao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.GotFocus
        Dim Alerta As String = "Código da Região."
        ComFocus(Me, txt_Regiao, Alerta, 1)
    End Sub

    Private Sub txt_Regiao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Regiao.LostFocus
        SemFocus(Me, txt_Regiao, 1)
    End Sub

    Private Sub txt_Regiao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Regiao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Regiao_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Regiao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Regiao.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Regiao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Regiao.Validating
        Try

            ' Unlike the series box, the region box exits on the placeholder text first.
            ' Non-numeric text, including an empty box, only clears the label and the error icon,
            ' so the region filter can be left blank without blocking focus.
            If txt_Regiao.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Regiao.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Região."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The region lookup is not limited by branch or company.
                    Sql = "SELECT CD_REGIAO, DS_REGIAO FROM DBO.TBL_REGIAO WHERE CD_REGIAO = " & txt_Regiao.Text

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    ' An unknown code leaves the label unchanged, shows an error and keeps focus.
                    ' A known code shows its description and clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "Nenhuma Região com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Regiao.Text = .Fields("DS_REGIAO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                lbl_Regiao.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Regiao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Regiao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Regiao.Click
        Try
            ' The "_Regiao" suffix gives this lookup its own name in Variaveis.frm_Nome, distinct
            ' from the series and seller lookups.
            Variaveis.frm_Nome = Me.Name & "_Regiao"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Regiao", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus
        Dim Alerta As String = "Código do Vendedor."
        ComFocus(Me, txt_Vendedor, Alerta, 1)
    End Sub

    Private Sub txt_Vendedor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try

            ' The seller box follows the same flow as the region box: skip on the placeholder,
            ' look up numeric codes, and accept a blank box.
            If txt_Vendedor.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim Sql As String

                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' A seller must have X_VENDEDOR = 1, and DS_FILIAIS_ACESSO must be NULL or a
                    ' semicolon list that contains the branch code. For branch 3 the four tests
                    ' match "3", "1;3", "1;3;5" and "3;5", but not "13;5" or "1;33", because each
                    ' pattern anchors the code to a semicolon or to the end of the text. The
                    ' filter text from Funcoes.Get_Filtro_Entidade_Filial is appended after the
                    ' closing parenthesis.
                    Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1 AND " &
                          "(DS_FILIAIS_ACESSO IS NULL OR " &
                          "DS_FILIAIS_ACESSO = '" & Variaveis.Codigo_Filial & "' OR " &
                          "DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & "' OR " &
                          "DS_FILIAIS_ACESSO LIKE '%;" & Variaveis.Codigo_Filial & ";%' OR " &
                          "DS_FILIAIS_ACESSO LIKE '" & Variaveis.Codigo_Filial & ";%')" &
                          Funcoes.Get_Filtro_Entidade_Filial(Me)

                    Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                Rst = Nothing

            Else
                lbl_Vendedor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Vendedor.Click
        Try
            ' The "_Vendedor" suffix marks this lookup in Variaveis.frm_Nome before the entity
            ' search form opens.
            Variaveis.frm_Nome = Me.Name & "_Vendedor"
            Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the notes marked in the grid by email.
    ''' </summary>
    Private Sub btn_Email_Click(sender As Object, e As EventArgs) Handles btn_Email.Click
        Enviar_Email_NFe()
    End Sub

    '   ********************************************************************************************************************************
    Private Sub Enviar_Email_NFe()
        ' Asks for confirmation, then collects the launch codes of the marked rows that qualify,
        ' counting NF-e and NFS-e separately, and opens frm_Email.
        Try
            If dgv_Nota.Rows.Count <= 0 Then Exit Sub

            Dim Resp As DialogResult = MsgBox("Confirma envio de email de notas?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title)
            If (Resp = DialogResult.No) Then
                Exit Sub
            End If

            Dim lCountEnvNfe As Long = 0
            Dim lCountEnvNfse As Long = 0

            ' The list is cleared on each send, so it only holds the rows chosen this time.
            listaLancamentos.Clear()

            ' EndEdit commits a cell that is still being edited, so a mark the user has just
            ' changed is read by the loop.
            dgv_Nota.EndEdit()
            Dim Alteracoes As DataTable = Ds_Nota.Tables("SEL_NOTAS_FATURAMENTO").GetChanges()

            For i = 0 To dgv_Nota.RowCount - 1
                If Not IsDBNull(dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value) AndAlso dgv_Nota.Rows(i).Cells("X_IMPRIMIR").Value = 1 Then
                    ' A row with retorno status "100" counts as an NF-e whatever its species.
                    ' Otherwise, a row of species NFSE or NFS counts as an NFS-e when
                    ' CD_STATUS_NFSE is "4" or the retorno status is "103", and NR_LOTE_NFSE also
                    ' has text. A DBNull lot turns into "" through ToString, so that row is
                    ' skipped.
                    If dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "100" Then
                        lCountEnvNfe += 1
                        listaLancamentos.Add(dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)
                    ElseIf dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NFSE" Or dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NFS" Then
                        If (Not IsDBNull(dgv_Nota.Rows(i).Cells("CD_STATUS_NFSE").Value) AndAlso dgv_Nota.Rows(i).Cells("CD_STATUS_NFSE").Value = "4") OrElse dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = "103" Then
                            If dgv_Nota.Rows(i).Cells("NR_LOTE_NFSE").Value IsNot Nothing AndAlso dgv_Nota.Rows(i).Cells("NR_LOTE_NFSE").Value.ToString <> "" Then
                                lCountEnvNfse += 1
                                listaLancamentos.Add(dgv_Nota.Rows(i).Cells("CD_LANCAMENTO").Value)
                            End If
                        End If
                    End If
                End If
            Next

            ' The print style is copied from the user setting and the destination is set to 2
            ' before the email form opens.
            Variaveis.Imp_Estilo = CByte(Variaveis.Imp_Estilo_Usuario)
            Variaveis.Imp_Destino = 2

            ' A mixed selection is shown as NF-e: the label gets only the NF-e count, even though
            ' listaLancamentos holds the codes of both kinds.
            If lCountEnvNfe > 0 Then
                lbl_NrDanfe_Impressas.Text = lCountEnvNfe
            ElseIf lCountEnvNfse > 0 Then
                lbl_NrDanfe_Impressas.Text = lCountEnvNfse
            Else
                lbl_NrDanfe_Impressas.Text = 0
            End If

            ' With nothing qualifying, the user is warned and neither the temporary table nor the
            ' email form is touched.
            If lCountEnvNfe <= 0 And lCountEnvNfse <= 0 Then
                MsgBox("NENHUMA NOTA FOI SELECIONADA!" & vbCrLf & "O ENVIO DE EMAIL É PERMITIDO APENAS PARA NF-e AUTORIZADA.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Only the current user's rows in TMP_BOLETOS are deleted, and only once at least one
            ' note has qualified.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_BOLETOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario)

            ' frm_Chamou gets the "_Danfe" suffix whenever any NF-e was counted. The "_NFSe"
            ' suffix is used only when every qualifying row is an NFS-e.
            If lCountEnvNfe > 0 Then
                Variaveis.frm_Chamou = Me.Name & "_Danfe"
                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Email)
            ElseIf lCountEnvNfse > 0 Then
                Variaveis.frm_Chamou = Me.Name & "_NFSe"
                Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Email)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
