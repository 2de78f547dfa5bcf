' Event handlers of the invoice items screen. Shown prepares the screen in a fixed order:
' configuration and invoice header before the grid, then a blank item before any item is loaded. A
' double click on the grid and an open from the register both load an item through Localizar,
' using the shared Codigo_Pesquisado. The unlock button goes through the authorization screen
' before sending the edit key, and the ST unit price field has its own focus, key filter and
' validation handlers.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the screen up once Load has created the services: images, permissions, branch
    ''' settings, the invoice header, the items grid and an empty item, as the other items screens
    ''' do.
    ''' </summary>
    Private Sub frm_Notas_Faturamento_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Get_Permissao_Usuario(TbPermissoes, Me)
            Carrega_Configuracoes_Filial()
            CarregaRecordNota()
            Alinha_Header()
            Carrega_Grid_Itens()

            ' A blank item is prepared first, so Localizar below overwrites it rather than mixing
            ' with leftover values.
            Novo(0)

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' When opened from the register with a code, that item is loaded and the
                    ' handler returns, skipping totals and the product focus.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Carrega_Totais_Itens()

            If txt_Produto.Enabled Then txt_Produto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The scroll position and row are kept before Localizar and restored after it, so the
            ' grid shows the same view and selection.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Registro_Bloqueado_Edicao_Click(sender As Object, e As EventArgs) Handles btn_Registro_Bloqueado_Edicao.Click
        Try
            If Not Variaveis.X_Permitir_Usuario_Desbloquear_Registro Then
                MsgBox("Usuário sem Permissão para Desbloquear Registro!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The edit key is sent only after the authorization screen returns approved.
            Variaveis.frm_Chamou = "frm_Registro_Bloqueado"
            Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

            If Not Variaveis.X_Autorizou_Credito Then Exit Sub

            ' Busca_Descricao_Tecla turns Cd_Editar into a key name, wrapped in braces as SendKeys
            ' expects, so the screen reacts as if the edit key were pressed.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "")
        End Try
    End Sub

    Private Sub txt_ValorUnitarioSt_GotFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.GotFocus
        ' ComFocus and SemFocus are paired on focus in and out of the same field.
        ComFocus(Me, txt_ValorUnitarioSt, "Valor Unitário St.", 0)
    End Sub

    Private Sub txt_ValorUnitarioSt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ValorUnitarioSt.KeyPress
        ' NumerosD receives the typed key code and the current text and returns the character that
        ' is actually accepted in its place.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_ValorUnitarioSt_LostFocus(sender As Object, e As EventArgs) Handles txt_ValorUnitarioSt.LostFocus
        SemFocus(Me, txt_ValorUnitarioSt, 1)
    End Sub

    Private Sub txt_ValorUnitarioSt_Validating(sender As Object, e As CancelEventArgs) Handles txt_ValorUnitarioSt.Validating
        ' The unit price is worked back from the price with ST typed here.
        AtualizarValorUnitarioSt()
    End Sub

End Class
