' Partial form code that validates and collects titles for renegotiation, and fills in the boleto
' generation fields. Grid_Validar_Desconto checks the discount typed in a grid row against the
' configured value limit, then the percentage limit, then the row's balance, using the row index
' that Grid_Validar_Desconto_KEyPress stored in the shared Index field. Ticking a checkbox cell in
' dgv_Pesquisa adds a copy of that row to listaLancamentosGrid, and unticking it removes the row
' by CD_ID. The convenio, date and copy-count fields share the same pattern: numeric key
' filtering, focus helpers, and Validating handlers that report errors through
' frm_Principal.ErrorProvider.
Imports System
Imports System.Reflection
Imports ADODB
Imports System.Drawing.Color
Imports System.Windows.Forms
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Renegociacao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failed check resets VL_DESCONTO to "0". Later checks then read that zero, so at most one
    ''' message is shown per pass. When Cd_Grupo_Usuario is numeric, the group limits apply;
    ''' otherwise the user limits apply. A blank or zero limit means no limit. The handler never
    ''' sets e.Cancel, so the grid edit is never blocked.
    ''' </summary>
    Public Sub Grid_Validar_Desconto(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Index must already point at the edited row. Grid_Validar_Desconto_KEyPress sets it from
        ' CurrentRow.
        If IsNumeric(Index) Then
            If IsNumeric(dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value) Then
                If CDbl(dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value) <> 0 Then
                    If IsNumeric(Cd_Grupo_Usuario) Then
                        If Trim(Vl_Desconto_Maximo_Grupo) <> "" Then
                            If Vl_Desconto_Maximo_Grupo > 0 Then
                                If CDbl(dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value) > CDbl(Vl_Desconto_Maximo_Grupo) Then
                                    MsgBox("O Valor de Desconto Informado não está Autorizado para o Usuário." & vbNewLine & "Valor Máximo de Desconto Configurado: " & Vl_Desconto_Maximo_Grupo, vbExclamation, My.Application.Info.Title)
                                    dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value = "0"
                                End If
                            End If
                        End If
                    Else
                        If Trim(Vl_Desconto_Maximo) <> "" Then
                            If Vl_Desconto_Maximo > 0 Then
                                If CDbl(dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value) > CDbl(Vl_Desconto_Maximo) Then
                                    MsgBox("O Valor de Desconto Informado não está Autorizado para o Usuário." & vbNewLine & "Valor Máximo de Desconto Configurado: " & Vl_Desconto_Maximo, vbExclamation, My.Application.Info.Title)
                                    dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value = "0"
                                End If
                            End If
                        End If
                    End If

                    '--------------------------------------------------------------------------------------------------
                    ' Testa o Percentual do Desconto Maximo
                    '--------------------------------------------------------------------------------------------------
                    If (Trim(Vl_Desconto_Maximo) = "" OrElse Vl_Desconto_Maximo = 0) And (Trim(Vl_Desconto_Maximo_Grupo) = "" OrElse Vl_Desconto_Maximo_Grupo = 0) Then
                        Dim Vl_Calculo_Desconto As String = ""
                        ' Percentage of the balance being discounted. For example, a discount of
                        ' 30 on a VL_SALDO of 200 gives 15, and "Standard" formatting turns that
                        ' into "15.00". A group maximum of 10 would then reject it.
                        Vl_Calculo_Desconto = CDbl(dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value) / CDbl(dgv_Pesquisa.Rows(Index).Cells("VL_SALDO").Value) * 100
                        Vl_Calculo_Desconto = Format(Vl_Calculo_Desconto, "Standard")
                        If IsNumeric(Cd_Grupo_Usuario) Then
                            If Trim(Pr_Desconto_Maximo_Grupo) <> "" Then
                                If Pr_Desconto_Maximo_Grupo > 0 Then
                                    If CDbl(Vl_Calculo_Desconto) > Pr_Desconto_Maximo_Grupo Then
                                        MsgBox("O Percentual de Desconto Informado não está Autorizado para o Usuário." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & Pr_Desconto_Maximo_Grupo, vbExclamation, My.Application.Info.Title)
                                        dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value = "0"
                                    End If
                                End If
                            End If
                        Else
                            If Trim(Pr_Desconto_Maximo) <> "" Then
                                If Pr_Desconto_Maximo > 0 Then
                                    If CDbl(Vl_Calculo_Desconto) > Pr_Desconto_Maximo Then
                                        MsgBox("O Percentual de Desconto Informado não está Autorizado para o Usuário." & vbNewLine & "Percentual Máximo de Desconto Configurado: " & Pr_Desconto_Maximo, vbExclamation, My.Application.Info.Title)
                                        dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value = "0"
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' The final check runs even after an earlier reset. A discount equal to the
                    ' whole balance (for example, 200 on 200) is rejected, so a row always keeps a
                    ' positive remaining balance.
                    If CDbl(dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value) >= CDbl(dgv_Pesquisa.Rows(Index).Cells("VL_SALDO").Value) Then
                        MsgBox("O Valor de Desconto Informado deve ser menor que o Saldo.", vbExclamation, My.Application.Info.Title)
                        dgv_Pesquisa.Rows(Index).Cells("VL_DESCONTO").Value = "0"
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub Grid_Validar_Desconto_KEyPress(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Records the grid row being edited. Grid_Validar_Desconto reads this shared field instead
        ' of taking the row from its own event arguments.
        Index = dgv_Pesquisa.CurrentRow.Index
    End Sub

    Private Sub txt_Convenio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.GotFocus
        Call ComFocus(Me, txt_Convenio, "Código do Convênio.", 0)
    End Sub

    Private Sub txt_Convenio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Convenio.LostFocus
        Call SemFocus(Me, txt_Convenio, 1)
    End Sub

    Private Sub txt_Convenio_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Convenio.KeyDown
        Try
            ' Pressing the key configured in Cd_Campo_Pesq opens the convenio search, just like
            ' clicking the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Convenio_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Convenio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Convenio.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for it. The
        ' same filter is used on every numeric field in this file.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Convenio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Convenio.Validating
        Try
            ' An empty or non-numeric code clears the description and the nosso numero, then flags
            ' the field as required. It does not cancel, so focus can still leave the field.
            If txt_Convenio.Text = "" Then
                lbl_Convenio.Text = ""
                txtNossoNumero.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If IsNumeric(txt_Convenio.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Convênio."
                Application.DoEvents()

                Dim TB_CONVENIO As New Recordset
                Dim ST_SQL As String
                With TB_CONVENIO
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClientBatch
                    ' The code is concatenated into the SQL only after the IsNumeric check above.
                    ' Results are limited to active convenios of the current company's bank
                    ' account (Codigo_Empresa).
                    ST_SQL = "SELECT DS_CONVENIO, NR_NOSSO_NUMERO_INI FROM DBO.SEL_FINANCEIRO_BOLETOS_CONVENIOS WHERE CD_CONVENIO = " & txt_Convenio.Text & " AND (CD_EMPRESA_CONTA_CORRENTE = " & Codigo_Empresa & ") AND (X_ATIVO = 1)"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TB_CONVENIO, ST_SQL)
                    ST_SQL = String.Empty
                    ' An unknown code cancels validation, so focus stays in the field until a
                    ' valid code is entered or the field is cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Convenio.Text = .Fields("DS_CONVENIO").Value
                        ' Fills txtNossoNumero with the convenio's starting nosso numero. The
                        ' boleto fields depend on this value.
                        txtNossoNumero.Text = .Fields("NR_NOSSO_NUMERO_INI").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TB_CONVENIO = Nothing

            Else
                lbl_Convenio.Text = ""
                txtNossoNumero.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Convenio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Convenio.Click
        Try
            ' The caller's name is stored in Variaveis.frm_Nome before the search form opens. The
            ' search form is opened with a fixed context string.
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Renegociacao_Boletos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txtEmissaoBoleto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmissaoBoleto.GotFocus
        Call ComFocus(Me, txtEmissaoBoleto, "Data Emissão.", 0)
    End Sub

    Private Sub txtEmissaoBoleto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmissaoBoleto.LostFocus
        Call SemFocus(Me, txtEmissaoBoleto, 1)
    End Sub

    Private Sub txtEmissaoBoleto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmissaoBoleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtEmissaoBoleto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmissaoBoleto.Validating
        Try
            If Trim(txtEmissaoBoleto.Text) <> "" Then
                ' Focus is held only while Format_Data rejects the text. An empty field passes and
                ' its error mark is cleared.
                If Not Format_Data(txtEmissaoBoleto, txtEmissaoBoleto.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtEmissaoBoleto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDataVencimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataVencimento.GotFocus
        Call ComFocus(Me, txtDataVencimento, "Data Vencimento.", 0)
    End Sub

    Private Sub txtDataVencimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataVencimento.LostFocus
        Call SemFocus(Me, txtDataVencimento, 1)
    End Sub

    Private Sub txtDataVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataVencimento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDataVencimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataVencimento.Validating
        Try
            If Trim(txtDataVencimento.Text) <> "" Then
                If Not Format_Data(txtDataVencimento, txtDataVencimento.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

                ' This point is reached only after Format_Data accepts the text, so assigning the
                ' text to a Date succeeds.
                Dim Dt_Data As Date
                Dt_Data = txtDataVencimento.Text
                ' The string form of today's date is converted back to Date for the comparison. A
                ' due date earlier than today gets an error mark, but validation is not cancelled,
                ' so the user can still move on.
                If Dt_Data < Now.Date.ToShortDateString Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtDataVencimento, "Data inválida", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txtDataVencimento, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtDataVencimento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNrCopias_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrCopias.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub cmbAgrupamentoTitulos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAgrupamentoTitulos.SelectedIndexChanged
        ' Index 0 keeps each title separate. The boleto group is hidden and the new forma de
        ' pagamento, carteira and conta corrente for the renegotiation can be chosen. Any other
        ' choice shows the boleto group and locks those fields, clearing their codes and
        ' descriptions.
        If cmbAgrupamentoTitulos.SelectedIndex = 0 Then

            grbBoletos.Visible = False
            btnCarteiraRenegociacao.Enabled = True
            btnFormaPagamentoRenegociacao.Enabled = True
            btnContaCorrenteRenegociacao.Enabled = True
            txtFormaPagamentoRenegociacao.Enabled = True
            lblFormaPagamentoRenegociacao.Enabled = True
            txtCarteiraRenegociacao.Enabled = True
            lblCarteiraRenegociacao.Enabled = True
            txtContaCorrenteRenegociacao.Enabled = True
            lblContaCorrenteRenegociacao.Enabled = True
            lblFormaPagamentoRenegociacao.Text = "[Informar Nova Forma de Pagamento - caso queira alterar em relação ao título original]"
            lblCarteiraRenegociacao.Text = "[Informar Nova Carteira - caso queira alterar em relação ao título original]"
        Else
            grbBoletos.Visible = True
            btnCarteiraRenegociacao.Enabled = False
            btnFormaPagamentoRenegociacao.Enabled = False
            btnContaCorrenteRenegociacao.Enabled = False
            txtFormaPagamentoRenegociacao.Enabled = False
            lblFormaPagamentoRenegociacao.Enabled = False
            txtCarteiraRenegociacao.Enabled = False
            lblCarteiraRenegociacao.Enabled = False
            txtContaCorrenteRenegociacao.Enabled = False
            lblContaCorrenteRenegociacao.Enabled = False
            txtFormaPagamentoRenegociacao.Text = ""
            txtCarteiraRenegociacao.Text = ""
            lblFormaPagamentoRenegociacao.Text = ""
            lblCarteiraRenegociacao.Text = ""
            lblContaCorrenteRenegociacao.Text = ""
            txtContaCorrenteRenegociacao.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs on CellContentClick. It only acts on checkbox cells, and
    ''' header clicks (RowIndex -1) are ignored.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellContentClick
        If e.RowIndex >= 0 Then
            If Me.dgv_Pesquisa.Rows.Count > 0 Then
                If Me.dgv_Pesquisa.Item(e.ColumnIndex, e.RowIndex).GetType = GetType(DataGridViewCheckBoxCell) Then
                    ' Commits the pending checkbox edit so that FormattedValue shows the state
                    ' after the click, not the state before it.
                    Me.dgv_Pesquisa.EndEdit()
                    If CBool(Me.dgv_Pesquisa(e.ColumnIndex, e.RowIndex).FormattedValue) Then
                        ' A ticked box adds the row and an unticked box removes it by CD_ID. This
                        ' keeps listaLancamentosGrid equal to the set of checked rows.
                        adicionarLancamento(Me.dgv_Pesquisa.Rows(e.RowIndex))
                    Else
                        removerLancamento(Me.dgv_Pesquisa.Rows(e.RowIndex).Cells("CD_ID").Value)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the row's cells into a new entry. This is a snapshot: editing VL_DESCONTO or other
    ''' cells after the box is ticked does not change the entry already in the list. xAtualizar is
    ''' always set to True on entries added here.
    ''' </summary>
    Public Sub adicionarLancamento(data As DataGridViewRow)
        Try
            Dim lancamento As New LancamentosAgrupadosRenegociacao
            lancamento.xAtualizar = True

            lancamento.cdLancamento = data.Cells("CD_LANCAMENTO").Value
            lancamento.dtEmissao = data.Cells("DT_EMISSAO").Value
            lancamento.dtVencimento = data.Cells("DT_VENCIMENTO").Value
            lancamento.nrDocumento = data.Cells("NR_DOCUMENTO").Value
            lancamento.nrParcela = data.Cells("NR_PARCELA").Value
            lancamento.cdEntidade = data.Cells("CD_ENTIDADE").Value
            lancamento.dsEntidade = data.Cells("DS_ENTIDADE").Value
            lancamento.vlParcela = data.Cells("VL_PARCELA").Value
            lancamento.vlSaldo = data.Cells("VL_SALDO").Value
            lancamento.vlDesconto = data.Cells("VL_DESCONTO").Value
            lancamento.vlJuro = data.Cells("VL_JUROS_MENSAL").Value
            lancamento.vlMulta = data.Cells("VL_MULTA_MENSAL").Value
            lancamento.vlCalculado = data.Cells("VL_SALDO_JUROS").Value
            lancamento.cdFormaPagamento = data.Cells("CD_FORMA_PAGAMENTO").Value
            lancamento.cdCarteira = data.Cells("CD_CARTEIRA").Value
            ' CD_ID is stored as idParcela, which is the key removerLancamento matches on.
            lancamento.idParcela = data.Cells("CD_ID").Value

            listaLancamentosGrid.Add(lancamento)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Public Sub removerLancamento(idParcela As Integer)
        ' Builds a new list without every entry whose idParcela matches, then swaps it in for the
        ' old one. For example, removing id 7 from the ids [5, 7, 7] leaves [5]. An id that is not
        ' in the list leaves the contents unchanged.
        Me.listaLancamentosGrid = (From l In Me.listaLancamentosGrid Where l.idParcela <> idParcela Select l).ToList()
    End Sub

    ''' <summary>
    ''' Empties the boleto generation inputs, including the convenio code and nosso numero.
    ''' lbl_Convenio and the error marks are left as they are.
    ''' </summary>
    Private Function limparCamposGeracaoBoleto()
        txtFormaPagamentoBoleto.Text = String.Empty
        txtCarteiraBoleto.Text = String.Empty
        txt_Convenio.Text = String.Empty
        txtDataVencimento.Text = String.Empty
        txtEmissaoBoleto.Text = String.Empty
        txtNossoNumero.Text = String.Empty
        txtNrCopias.Text = String.Empty
    End Function


End Class
