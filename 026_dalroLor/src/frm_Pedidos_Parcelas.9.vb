' Handles the installment (parcel) screen of an order: generating installments, looking up the
' portfolio (carteira) code, converting a foreign-currency installment value and deleting every
' listed installment. Most handlers pass their real work to shared routines and share state
' through module variables such as frm_Nome, Codigo_Pesquisado, Linha_Atual and
' frm_Chamou_Parcelas, which are set before the routine that uses them is called. Any exception is
' caught and passed to Trata_Erros together with the handler's name and the form name.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Math
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
#End Region

Partial Public Class frm_Pedidos_Parcelas
    Inherits System.Windows.Forms.Form

#Region "Variaveis Internas"
#End Region

#Region "Controles"
#End Region

#Region "Botoes da ToolStrip"
#End Region

#Region "Botoes"
    Private Sub btn_GerarParcelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GerarParcelas.Click
        Try
            ' A non-zero interval means generation by day interval, which runs only if the user
            ' confirms; answering No does nothing, and an interval of "0" goes straight to normal
            ' generation without asking.
            If Trim(txt_Intervalos_Pagamento.Text) <> "0" Then
                If MsgBox("Deseja Gerar uma Quantidade determinada de parcelas pelo Valor Total com Vencimento com intervalo de dias ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gerar_Parcelas_Digitadas()
            Else
                Call Gerar_Parcelas_Normal()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "->" + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' The row's ID and index are stored in the shared variables before Localizar is
            ' called, so the selected installment is what gets located.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "->" + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Data"
    Private Sub dtp_Vencimento_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtp_Vencimento.ValueChanged
        ' Keeps the text box showing the picker's date as dd/MM/yyyy on every change.
        txt_DtVencimento.Text = Format(dtp_Vencimento.Value, "dd/MM/yyyy")
    End Sub
#End Region

#Region "Historico de Alteracao - Log de Alteracao"
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log opens only when lbl_ID holds a number, so nothing happens before a record
        ' has been loaded.
        If Not IsNumeric(lbl_ID.Text) Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
    End Sub
#End Region

#Region "Valor da Parcela"
    Private Sub txt_VlParcela_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela_Moeda.GotFocus
        Call ComFocus(Me, txt_VlParcela_Moeda, , 0)
    End Sub
    Private Sub txt_VlParcela_Moeda_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlParcela_Moeda.KeyPress
        ' NumerosD gets both the key code and the current text, and the returned code replaces the
        ' typed character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlParcela_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlParcela_Moeda.LostFocus
        Call SemFocus(Me, txt_VlParcela_Moeda, 1)
    End Sub
    Private Sub txt_VlParcela_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlParcela_Moeda.Validating
        Try
            ' Text equal to txt_DescCampo is left alone, with no conversion and no reformatting.
            If txt_VlParcela_Moeda.Text = txt_DescCampo Then Exit Sub
            ' The calling form decides where the exchange rate comes from; for example, 100 in
            ' foreign currency times a rate of 5.2 puts 520 in txt_VlParcela. For frm_Pedidos no
            ' conversion is done and only Formata_Campos runs.
            Select Case frm_Chamou_Parcelas
                Case "frm_OrcamentoM"
                    If IsNumeric(txt_VlParcela_Moeda.Text) Then txt_VlParcela.Text = txt_VlParcela_Moeda.Text * frm_Pedidos.txt_VlCotacao.Text
                Case "frm_Pedidos_Rapido"
                    If IsNumeric(txt_VlParcela_Moeda.Text) Then txt_VlParcela.Text = txt_VlParcela_Moeda.Text * frm_Pedidos_Rapido.txt_VlCotacao.Text
                Case "frm_Pedidos"
            End Select
            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "->" + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, txt_Carteira, , 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Unlike the value field, the filter gets only the key code, with no current text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the search key has the same effect as clicking the carteira button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "->" + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            ' Only numeric text is looked up; anything else clears the label and the error so the
            ' field can be left empty.
            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Pesquisando Carteira..."
                Application.DoEvents()

                Dim RsTmp As ADODB.Recordset = Nothing

                RsTmp = New ADODB.Recordset
                With RsTmp
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set before opening so that RecordCount gives a real
                    ' count; a server-side ADO cursor may report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' CLng turns the text into an integer before it is joined into the SQL, so a
                    ' numeric value with decimals is rounded.
                    Dim Sql As String = "Select Carteira, Carteira_Cod from Carteira Where Carteira_Cod=" & CLng(txt_Carteira.Text)
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsTmp, Sql)
                    Sql = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Informe uma Carteira Válida")
                        ' Cancelling validation holds focus in the field until a code that exists
                        ' is entered or the text is cleared.
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("Carteira").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "")
                    End If
                    .Close()
                End With
                RsTmp = Nothing
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "")
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "->" + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click
        Try
            ' The form name gets the suffix ".txt_Carteira" here, while the history button sets
            ' only the form name before its own search.
            frm_Nome = Me.Name & ".txt_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "Carteira")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "->" + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

    Private Sub btn_Excluir_Multiplo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            Call Alterar()
            ' Alterar is called first; if btn_Editar is still enabled afterwards, the screen is
            ' not in edit mode and nothing is deleted.
            If btn_Editar.Enabled Then Exit Sub
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            If MsgBox("Deseja realmente Excluir todas parcelas listadas ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Each listed row is deleted separately, keyed by the order number in ed_Pedido and
            ' the row's ID cell.
            For i = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Deletando Dados..."
                Application.DoEvents()
                Call Deleta_Dados("Parc", "Where Parc_ID=" & CLng(ed_Pedido.Text) & " And Cd_Deta=" & CLng(dgv_Detalhamento.Rows(i).Cells("ID").Value) & ";")
            Next
            Dim Resp As MsgBoxResult = MsgBox("Dados Excluídos com Sucesso", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Totals are reloaded only after every deletion has finished, and then Novo(2) resets
            ' the entry.
            Call Carrega_Totais_Parcelas()
            Call Novo(2)
            If txt_VlParcela.Enabled Then txt_VlParcela.Focus()
            ' If both value fields are enabled, the foreign-currency field gets focus last and
            ' keeps it.
            If txt_VlParcela_Moeda.Enabled Then txt_VlParcela_Moeda.Focus()
            st_Status.Text = "Pronto..."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "->" + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
