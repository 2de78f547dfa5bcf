' Event handlers of the pending-orders search. Print buttons differ only in the layout code they
' pass to Relatorio. Client detail buttons open other screens for the row selected in
' dgv_Pesquisa. Key and validation filters guard the date and value filter boxes. The detail
' buttons share one guard, and they hand the client over through the shared frm_Nome, frm_Chamou
' and Codigo_Pesquisado variables before opening the target form.
Imports System.ComponentModel

Partial Public Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

#Region "Impressão"

    ' Relatorio runs the gates (minimum value, debts, credit, restrictions) and prints the layout
    ' of the code: 0 order, 1 model 2, 2 model 3, 3 packing list.

    Private Sub btn_ImprimirPedido_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido.Click
        Call Relatorio(0)
    End Sub

    Private Sub btn_ImprimirPedido_Modelo2_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo2.Click
        Call Relatorio(1)
    End Sub

    Private Sub btn_ImprimirPedido_Modelo3_Click(sender As Object, e As EventArgs) Handles btn_ImprimirPedido_Modelo3.Click
        Call Relatorio(2)
    End Sub

    Private Sub btn_ImprimirRomaneio_Click(sender As Object, e As EventArgs) Handles btn_ImprimirRomaneio.Click
        Call Relatorio(3)
    End Sub

#End Region

#Region "Detalhamento do Cliente"

    ''' <summary>
    ''' True only when the grid has rows, a current row exists and its CD_CLIENTE is numeric. Every
    ''' detail button checks this first, so an empty grid or a blank client cell does nothing.
    ''' </summary>
    Private Function X_Cliente_Selecionado() As Boolean
        Return dgv_Pesquisa.RowCount > 0 AndAlso dgv_Pesquisa.CurrentRow IsNot Nothing AndAlso IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value)
    End Function

    Private Sub btn_AbrirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirCadastroDaEntidadeSelecionada.Click
        If X_Cliente_Selecionado() Then
            ' The client code and the CHAMOU_CADASTRO marker are set before frm_Clientes is
            ' opened, so both are in place when it loads.
            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_CLIENTE").Value
            frm_Nome = "CHAMOU_CADASTRO"
            CentraMDIFilho(frm_Principal, frm_Clientes, 0)
        End If
    End Sub

    Private Sub btn_Analise_Credito_Click(sender As Object, e As EventArgs) Handles btn_Analise_Credito.Click
        If X_Cliente_Selecionado() Then
            ' frm_Chamou names this form as the caller. The credit analysis opens through
            ' Centra_Detalhamento, while the two history screens below open through CentraMDIFilho
            ' under frm_Principal.
            frm_Chamou = Name
            Centra_Detalhamento(frm_Analise_Credito, 0)
        End If
    End Sub

    Private Sub btn_HistoricoResumido_Cliente_Click(sender As Object, e As EventArgs) Handles btn_HistoricoResumido_Cliente.Click
        If X_Cliente_Selecionado() Then
            frm_Chamou = Name
            CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
        End If
    End Sub

    Private Sub btn_Historico_Cliente_Click(sender As Object, e As EventArgs) Handles btn_Historico_Cliente.Click
        If X_Cliente_Selecionado() Then
            frm_Chamou = Name
            CentraMDIFilho(frm_Principal, frm_Historico_Clientes, 0)
        End If
    End Sub

#End Region

#Region "Filtros"

    Private Sub txt_Datas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DataEmissaoDe.KeyPress, txt_DataEmissaoAte.KeyPress, txt_DataEntregaDe.KeyPress, txt_DataEntregaAte.KeyPress
        ' Each key typed in any of the four date boxes is passed to Numeros as its character code.
        ' The code returned replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Pesquisar sends a typed date to the server as dd/MM/yyyy (style 103), so a typed one must be
    ''' a date; an empty one leaves that bound out.
    ''' </summary>
    Private Sub txt_Datas_Validating(sender As Object, e As CancelEventArgs) Handles txt_DataEmissaoDe.Validating, txt_DataEmissaoAte.Validating, txt_DataEntregaDe.Validating, txt_DataEntregaAte.Validating
        Try
            Dim Campo As TextBox = CType(sender, TextBox)
            ' A blank box is accepted. Its error icon is cleared with an empty message, and
            ' Format_Data is never called for it.
            If Trim(Campo.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Format_Data gets the box and its text. A False result cancels validation, which
            ' holds focus in the box until it contains a valid date.
            If Format_Data(Campo, Campo.Text) = False Then e.Cancel = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Valores_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorDe.KeyPress, txt_ValorAte.KeyPress
        ' NumerosD gets both the key code and the text already in the active box, so it can judge
        ' the key against what was typed; its result replaces the key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

#End Region

End Class
