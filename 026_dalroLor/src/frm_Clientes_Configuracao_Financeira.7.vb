' Handles events for part of the client financial-configuration form: focus handlers pass text
' boxes to ComFocus and SemFocus, a key handler rewrites typed characters through Numeros, and two
' buttons open other forms after storing a caller name in the shared frm_Nome.
Imports nMivorio.TabOrder.TabOrderCls
Imports Microsoft.Win32
Imports MRG.Controls.UI

Partial Public Class frm_Clientes_Configuracao_Financeira
    Inherits System.Windows.Forms.Form

#Region "CONFIGURACAO FINANCEIRA"
    Private Sub txt_NrDiasLibera_Venda_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDiasLibera_Venda.LostFocus
        Call SemFocus(Me, Me.txt_NrDiasLibera_Venda, 1)
    End Sub

    Private Sub txt_NrDias_Validade_Orcamento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Validade_Orcamento.GotFocus
        Call ComFocus(Me, Me.txt_NrDias_Validade_Orcamento, "Número de Dias de Validade para Orçamentos.", 1)
    End Sub

    Private Sub txt_NrDias_Validade_Orcamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDias_Validade_Orcamento.KeyPress
        ' Each key's character code goes through Numeros and the returned code replaces the key;
        ' the event is never cancelled.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDias_Validade_Orcamento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Validade_Orcamento.LostFocus
        Call SemFocus(Me, Me.txt_NrDias_Validade_Orcamento, 1)
    End Sub

    Private Sub btn_Detalhamento_Comentarios_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Comentarios.Click
        ' The comments form opens only when lbl_Cod holds a numeric code; otherwise the click does
        ' nothing.
        If IsNumeric(Me.lbl_Cod.Text) = True Then
            '-------------------------------------------------------------------------
            frm_Nome = Me.Name
            '-------------------------------------------------------------------------
            Call Centra_Detalhamento(frm_Clientes_Comentarios, 1)
            '-------------------------------------------------------------------------
        End If
    End Sub

    ''' <summary>
    ''' frm_Nome is set to the form name plus _Moeda before Centra_Pesquisa runs, unlike the plain
    ''' name the comments button stores.
    ''' </summary>
    Private Sub btn_Moeda_Click(sender As Object, e As EventArgs) Handles btn_Moeda.Click
        Try
            '---------------------------------------------------------
            frm_Nome = Me.Name & "_Moeda"
            '---------------------------------------------------------
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            ' Errors are reported with the current method's name appended.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
