' Event handlers of the pending-requisitions search. A timer repeats the search, and grid
' navigation reloads the items. Buttons move the selected requisition's workflow situation forward
' or back, or send it for credit authorization. Every requisition action first passes
' X_Requisicao_Selecionada, and the situation handed to Procedures is read fresh from
' TBL_REQUISICAO. A successful change or authorization runs Pesquisar again so the list shows the
' new state, while client details are handed over through shared variables as in the orders
' search.
Imports System.Reflection

Partial Public Class frm_Busca_Requisicao_Pendentes
    Inherits System.Windows.Forms.Form

#Region "Pesquisa"

    ''' <summary>
    ''' The automatic refresh set up in Load. The timer stops while the search runs, so a pending
    ''' warning left open does not stack further searches.
    ''' </summary>
    Private Sub tim_Pesquisa_Tick(sender As Object, e As EventArgs) Handles tim_Pesquisa.Tick
        Try
            tim_Pesquisa.Enabled = False
            Call Pesquisar()
            ' Reached only when Pesquisar returns normally. If it throws, the Catch reports the
            ' error and the timer stays off.
            tim_Pesquisa.Enabled = True
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moving through the requisitions loads the items of the current one, as a click does. While
    ''' Pesquisar rebinds the grid (X_Pesquisou False) nothing is loaded.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If Not X_Pesquisou Then Exit Sub
        Call dgv_Pesquisa_Click(sender, e)
    End Sub

    Private Sub btn_Verificar_Desconto_Click(sender As Object, e As EventArgs) Handles btn_Verificar_Desconto.Click
        Call Verifica_Desconto()
    End Sub

#End Region

#Region "Situação e Autorização"

    ''' <summary>
    ''' Same guard as X_Cliente_Selecionado, but on CD_REQUISICAO. The handlers below apply CLng to
    ''' that cell only after this check passes.
    ''' </summary>
    Private Function X_Requisicao_Selecionada() As Boolean
        Return dgv_Pesquisa.RowCount > 0 AndAlso dgv_Pesquisa.CurrentRow IsNot Nothing AndAlso IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value)
    End Function

    ''' <summary>The workflow situation of the selected requisition; the grid does not carry it.</summary>
    Private Function Situacao_Requisicao_Selecionada() As Long
        ' The requisition code fills the single parameter. A missing row or a non-numeric value
        ' yields 0 rather than an error, so the procedures then receive 0 as the current
        ' situation.
        Dim Situacao As Object = Busca_Valor_Parametros("SELECT CD_STATUS_SITUACAO FROM DBO.TBL_REQUISICAO WHERE CD_REQUISICAO = ?", CLng(dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value))
        Return If(IsNumeric(Situacao), CLng(Situacao), 0)
    End Function

    Private Sub btn_Atualiza_Status_Click(sender As Object, e As EventArgs) Handles btn_Atualiza_Status.Click
        Try
            If Not X_Requisicao_Selecionada() Then Exit Sub

            ' Sends the requisition code, its current situation, the entity description and this
            ' form's name. Only a True result triggers a new search, so a refused change leaves
            ' the grid as it was.
            If Procedures.Atualiza_Situacao_Requisicao(CLng(dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value), Situacao_Requisicao_Selecionada(),
                                                       CStr(dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value), Me.Name) Then
                Call Pesquisar()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Voltar_Status_Click(sender As Object, e As EventArgs) Handles btn_Voltar_Status.Click
        Try
            If Not X_Requisicao_Selecionada() Then Exit Sub

            ' Mirrors the forward move through Voltar_Situacao_Requisicao, with the same arguments
            ' and the same refresh on True.
            If Procedures.Voltar_Situacao_Requisicao(CLng(dgv_Pesquisa.CurrentRow.Cells("CD_REQUISICAO").Value), Situacao_Requisicao_Selecionada(),
                                                     CStr(dgv_Pesquisa.CurrentRow.Cells("DS_ENTIDADE").Value), Me.Name) Then
                Call Pesquisar()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Autoriza_Credito writes the approver (or the refusal reason) of the selected
    ''' requisition for this caller name; the list is searched again afterwards.
    ''' </summary>
    Private Sub btn_Autorizar_Requisicao_Click(sender As Object, e As EventArgs) Handles btn_Autorizar_Requisicao.Click
        Try
            If Not X_Requisicao_Selecionada() Then Exit Sub

            ' The _Autorizar suffix is set only for this call and restored to the plain form name
            ' right after, so later screens opened from here see Me.Name again.
            Variaveis.frm_Chamou = Me.Name & "_Autorizar"
            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
            Variaveis.frm_Chamou = Me.Name

            ' X_Autorizou_Credito is shared and is not reset here, so the refresh depends on
            ' whatever value the authorization screen, or an earlier one, left in it.
            If Variaveis.X_Autorizou_Credito Then Call Pesquisar()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Detalhamento do Cliente"

    ''' <summary>
    ''' This grid carries the client as CD_ENTIDADE, where the orders search reads CD_CLIENTE.
    ''' </summary>
    Private Function X_Cliente_Selecionado() As Boolean
        Return dgv_Pesquisa.RowCount > 0 AndAlso dgv_Pesquisa.CurrentRow IsNot Nothing AndAlso IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value)
    End Function

    Private Sub btn_AbrirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirCadastroDaEntidadeSelecionada.Click
        If X_Cliente_Selecionado() Then
            ' The entity code and the CHAMOU_CADASTRO marker go into shared variables before
            ' frm_Clientes is opened.
            Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_ENTIDADE").Value
            frm_Nome = "CHAMOU_CADASTRO"
            CentraMDIFilho(frm_Principal, frm_Clientes, 0)
        End If
    End Sub

    Private Sub btn_Analise_Credito_Click(sender As Object, e As EventArgs) Handles btn_Analise_Credito.Click
        If X_Cliente_Selecionado() Then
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

End Class
