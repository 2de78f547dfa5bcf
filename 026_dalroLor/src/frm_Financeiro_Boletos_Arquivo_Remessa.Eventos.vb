' The remittance screen's event handlers live here. They tick or untick all staged titles, rerun
' the search when the "already generated" filter changes, and open client screens for the grid's
' current row. They also handle focus hints and checks on the emission and remittance date boxes.
' The client screens are reached through shared globals (Codigo_Pesquisado, frm_Nome, frm_Chamou),
' which are set just before each screen opens. Validating an initial date copies it into the final
' one, so a single-day range is the default; the final emission date is then checked against the
' initial one.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Financeiro_Boletos_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

#Region "Marcação dos Títulos"

    ''' <summary>
    ''' Ticks (1) or unticks (0) every staged title of the user for the remittance, then reloads the
    ''' grid so it shows the new state.
    ''' </summary>
    Private Sub Marcar_Titulos(ByVal Marcar As Integer)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados."
            Application.DoEvents()
            ' The update covers all of the user's staged rows, not only the ones visible in the
            ' grid, and Carrega_Grid then reloads so the grid shows the stored state.
            Executar_Consulta("UPDATE DBO.TMP_FINANCEIRO_BOLETOS_REMESSA SET X_BAIXAR = ? WHERE CD_USUARIO = ?", Marcar, CLng(Codigo_Usuario))
            Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Marcar_Titulos(1)
    End Sub

    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Marcar_Titulos(0)
    End Sub

    ''' <summary>
    ''' Listing already generated titles or pending ones is a filter of the search, so the search runs
    ''' again when an agreement is filled; otherwise the list is emptied.
    ''' </summary>
    Private Sub chb_Exibir_Titulos_Gerados_CheckedChanged(sender As Object, e As EventArgs) Handles chb_Exibir_Titulos_Gerados.CheckedChanged
        Try
            ' The search runs only with a numeric agreement; otherwise the title list is cleared
            ' rather than searched without one.
            If IsNumeric(txt_Convenio.Text) Then
                Gerar_Parcelas_Remessa()
            Else
                Ds_Titulos.Clear()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Entidade do Título Selecionado"

    Private Sub btn_AbrirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirCadastroDaEntidadeSelecionada.Click
        ' RowCount > 0 guards the CurrentRow access, and a non-numeric or empty CD_ENTIDADE does
        ' nothing.
        If dgv_Titulos.RowCount > 0 AndAlso IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
            ' The client register receives the entity through these shared globals, which are set
            ' before the form opens.
            Codigo_Pesquisado = dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value
            frm_Nome = "CHAMOU_CADASTRO"
            CentraMDIFilho(frm_Principal, frm_Clientes, 0)
        End If
    End Sub

    Private Sub btn_Analise_Credito_Click(sender As Object, e As EventArgs) Handles btn_Analise_Credito.Click
        If dgv_Titulos.RowCount > 0 AndAlso IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
            ' No entity code is passed in a global here; only frm_Chamou names this screen as the
            ' caller.
            frm_Chamou = Name
            Centra_Detalhamento(frm_Analise_Credito, 0)
        End If
    End Sub

    Private Sub btn_HistoricoResumido_Cliente_Click(sender As Object, e As EventArgs) Handles btn_HistoricoResumido_Cliente.Click
        If dgv_Titulos.RowCount > 0 AndAlso IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
            frm_Chamou = Name
            CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
        End If
    End Sub

    Private Sub btn_Historico_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Historico_Cliente.Click
        If dgv_Titulos.RowCount > 0 AndAlso IsNumeric(dgv_Titulos.CurrentRow.Cells("CD_ENTIDADE").Value) Then
            frm_Chamou = Name
            CentraMDIFilho(frm_Principal, frm_Historico_Clientes, 0)
        End If
    End Sub

    ''' <summary>
    ''' Opens the receivables report by client, the form made for it on Load.
    ''' </summary>
    Private Sub btn_Contas_AReceber_Click(sender As Object, e As EventArgs) Handles btn_Contas_AReceber.Click
        ' A new report form is created when none exists or the last one was closed and disposed,
        ' so a disposed instance is never shown again.
        If frm_Rel_Financeiro_Contas_Receber_Cliente Is Nothing OrElse frm_Rel_Financeiro_Contas_Receber_Cliente.IsDisposed Then frm_Rel_Financeiro_Contas_Receber_Cliente = New frm_Rel_Financeiro
        CentraMDIFilho_Relatorio(frm_Principal, frm_Rel_Financeiro_Contas_Receber_Cliente, "frm_Rel_Financeiro_Contas_Receber_Cliente", "Relatório de Contas a Receber Cliente", "Contas a Receber", "Cliente", 2)
    End Sub

#End Region

#Region "Datas de Emissão e de Remessa"

    Private Sub txt_DtInicial_Emissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_Emissao.GotFocus
        ComFocus(Me, txt_DtInicial_Emissao, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_Emissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial_Emissao.LostFocus
        SemFocus(Me, txt_DtInicial_Emissao, 1)
    End Sub

    Private Sub txt_Datas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial_Emissao.KeyPress, txt_DtFinal_Emissao.KeyPress, txt_DtRemessa_Inicial.KeyPress, txt_DtRemessa_Final.KeyPress
        ' Every typed character in all four date boxes is replaced by the character code that
        ' Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Emissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial_Emissao.Validating
        Try
            If Trim(txt_DtInicial_Emissao.Text) <> "" Then
                ' When Format_Data rejects the text, focus stays in the box and the final date is
                ' left as it was.
                If Not Format_Data(txt_DtInicial_Emissao, txt_DtInicial_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' A valid initial date overwrites the final one, so the range starts as a single
                ' day.
                txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
            Else
                ' Clearing the initial date also clears the final date.
                txt_DtFinal_Emissao.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtFinal_Emissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_Emissao.GotFocus
        ComFocus(Me, txt_DtFinal_Emissao, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtFinal_Emissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal_Emissao.LostFocus
        SemFocus(Me, txt_DtFinal_Emissao, 1)
    End Sub

    Private Sub txt_DtFinal_Emissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal_Emissao.Validating
        Try
            If Trim(txt_DtFinal_Emissao.Text) <> "" Then
                If Not Format_Data(txt_DtFinal_Emissao, txt_DtFinal_Emissao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' The order check runs only when the initial date is valid, and it shows an error
                ' without cancelling, so focus can still leave.
                If IsDate(txt_DtInicial_Emissao.Text) AndAlso CDate(txt_DtFinal_Emissao.Text) < CDate(txt_DtInicial_Emissao.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial_Emissao, "", ErrorIconAlignment.MiddleLeft)
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal_Emissao, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' An empty final date takes the initial date's value, which is empty when the
                ' initial date is empty too.
                txt_DtFinal_Emissao.Text = txt_DtInicial_Emissao.Text
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtRemessa_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRemessa_Inicial.GotFocus
        ComFocus(Me, txt_DtRemessa_Inicial, "Data de Remessa Inicial.", 0)
    End Sub

    Private Sub txt_DtRemessa_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRemessa_Inicial.LostFocus
        SemFocus(Me, txt_DtRemessa_Inicial, 1)
    End Sub

    Private Sub txt_DtRemessa_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtRemessa_Inicial.Validating
        Try
            If Trim(txt_DtRemessa_Inicial.Text) <> "" Then
                If Not Format_Data(txt_DtRemessa_Inicial, txt_DtRemessa_Inicial.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' The remittance range follows the same rule as emission: a valid initial date
                ' overwrites the final one.
                txt_DtRemessa_Final.Text = txt_DtRemessa_Inicial.Text
            Else
                ' Clearing the initial remittance date also clears the final one.
                txt_DtRemessa_Final.Text = ""
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtRemessa_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtRemessa_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtRemessa_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRemessa_Final.GotFocus
        ComFocus(Me, txt_DtRemessa_Final, "Data de Remessa Final.", 0)
    End Sub

    Private Sub txt_DtRemessa_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRemessa_Final.LostFocus
        SemFocus(Me, txt_DtRemessa_Final, 1)
    End Sub

    Private Sub txt_NrArquivo_Remessa_GotFocus(sender As Object, e As EventArgs) Handles txt_NrArquivo_Remessa.GotFocus
        ComFocus(Me, txt_NrArquivo_Remessa, "Número do Arquivo de Remessa.", 0)
    End Sub

    Private Sub txt_NrArquivo_Remessa_LostFocus(sender As Object, e As EventArgs) Handles txt_NrArquivo_Remessa.LostFocus
        SemFocus(Me, txt_NrArquivo_Remessa, 1)
    End Sub

#End Region

End Class
