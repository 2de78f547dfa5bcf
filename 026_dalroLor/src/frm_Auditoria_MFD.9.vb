' Reads a seller's commission rates and stamps them onto each item of one point-of-sale ticket,
' then records a hash over that ticket's items through GravarMD5. Within the form it also toggles
' the correction checkbox in the audit grid. Updates run one statement per item on
' ConexaoBd.CnBanco, with status-bar messages between steps.
Imports ADODB

Partial Public Class frm_Auditoria_MFD
    Inherits System.Windows.Forms.Form

#Region " Rotinas do Programa "

    ''' <summary>
    ''' Returns silently unless both codes are numeric. The seller is looked up in TBL_ENTIDADES,
    ''' and the ticket's items in TBL_PDV_ITENS are matched by CD_PDV.
    ''' </summary>
    Private Sub Get_Comissoes_Vendedor(ByVal Codigo_Pdv As String, ByVal Cd_Vendedor As String)
        Dim Rst_Comissao, Rst_Itens_Cupom As Recordset
        Try
            Dim strSQL As String
            Dim MyMensagem As String = "Aguarde... Pesquisando Comissão Vendedor."

            If Not IsNumeric(Cd_Vendedor) Then
                Exit Sub
            ElseIf Not IsNumeric(Codigo_Pdv) Then
                Exit Sub
            End If

            Funcoes.Atualizar_Menu_Status(MyMensagem)

            Rst_Comissao = New Recordset
            Rst_Itens_Cupom = New Recordset
            strSQL = ""

            With Rst_Comissao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            'Pesquisar Parâmetro Comissão
            strSQL = "SELECT PR_COMISSAO, PR_COMISSAO_SERV FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & Cd_Vendedor
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Comissao, strSQL)

            strSQL = String.Empty
            ' The item pass runs only when the seller row exists and at least one of its two rates
            ' is above zero. Otherwise nothing is written and no hash is recorded.
            If Rst_Comissao.RecordCount > 0 Then
                'Verificar Comissão

                If CDbl(Rst_Comissao.Fields("PR_COMISSAO").Value) > 0 Or CDbl(Rst_Comissao.Fields("PR_COMISSAO_SERV").Value) > 0 Then
                    MyMensagem = "Aguarde... Pesquisando Itens do Cupom para Comissão."
                    Funcoes.Atualizar_Menu_Status(MyMensagem)

                    With Rst_Itens_Cupom
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With

                    strSQL = "SELECT CD_ID, X_SERVICO FROM DBO.TBL_PDV_ITENS WITH (NOLOCK) WHERE CD_PDV = " & Codigo_Pdv
' When Get_DeadLock returns True, control jumps back here and the item query is opened again. When
' it returns False, execution carries on past the Catch.
DeadLock:
                    Try
                        ' The open uses cursor type 2 and lock type 1, ADO's dynamic cursor and
                        ' read-only lock. Items are only read here, and each change goes through
                        ' separate UPDATE statements.
                        Rst_Itens_Cupom.Open(strSQL, System.Reflection.Missing.Value, 2, 1)
                    Catch ex As Exception
                        If Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex.Message) Then
                            GoTo DeadLock
                        End If
                    End Try

                    strSQL = String.Empty

                    If Rst_Itens_Cupom.RecordCount > 0 Then
                        While Not Rst_Itens_Cupom.EOF
                            MyMensagem = "Aguarde... Atualizando Comissões do Cupom."
                            Funcoes.Atualizar_Menu_Status(MyMensagem)

                            ' Keeps the form repainting and the status text visible while a long
                            ' ticket is processed.
                            Application.DoEvents()

                            ' Service items take PR_COMISSAO_SERV and the rest take PR_COMISSAO.
                            ' With rates 2.5 and 0, goods are set to 2.5 and service items keep
                            ' their stored value, because a zero rate skips the update.
                            If Rst_Itens_Cupom.Fields("X_SERVICO").Value = False Then
                                If CDbl(Rst_Comissao.Fields("PR_COMISSAO").Value) > 0 Then
                                    ' CDbl turned to text follows the current culture, so 2.5 may
                                    ' appear as "2,5". The comma is swapped for a dot so SQL reads
                                    ' a decimal literal.
                                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO = " & Replace(CDbl(Rst_Comissao.Fields("PR_COMISSAO").Value), ",", ".") & " WHERE CD_PDV = " & Codigo_Pdv & " AND CD_ID = " & Rst_Itens_Cupom.Fields("CD_ID").Value)
                                End If
                            ElseIf CDbl(Rst_Comissao.Fields("PR_COMISSAO_SERV").Value) > 0 Then
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_ITENS SET PR_COMISSAO = " & Replace(CDbl(Rst_Comissao.Fields("PR_COMISSAO_SERV").Value), ",", ".") & " WHERE CD_PDV = " & Codigo_Pdv & " AND CD_ID = " & Rst_Itens_Cupom.Fields("CD_ID").Value)
                            End If

                            Rst_Itens_Cupom.MoveNext()
                        End While

                        ' Runs once after the loop, only when the ticket had items, so the hash
                        ' covers the updated commission values of the rows with this CD_PDV.
                        Call GravarMD5($"CD_PDV = {Codigo_Pdv}", "TBL_PDV_ITENS", "")
                    End If

                    Rst_Itens_Cupom.Close()
                    Rst_Itens_Cupom = Nothing
                End If
            End If

            Rst_Comissao.Close()
            Rst_Comissao = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        Finally
            ' Runs on both the normal and the error path, so recordsets left open by an exception
            ' are also released.
            Fechar_Recordset(Rst_Itens_Cupom)
            Fechar_Recordset(Rst_Comissao)
        End Try
    End Sub

#End Region

#Region " Eventos do Formulário "

    ''' <summary>
    ''' Header clicks give RowIndex -1 and are ignored. A click on an X_CORRIGIR cell flips that
    ''' row's flag between True and False.
    ''' </summary>
    Private Sub dgv_Sistema_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Sistema.CellContentClick
        Try
            'Sair da Rotina se Não For uma Linha
            If e.RowIndex < 0 Then
                Exit Sub
            End If

            Select Case dgv_Sistema.Columns(e.ColumnIndex).Name
                Case "X_CORRIGIR"
                    If dgv_Sistema.Rows(e.RowIndex).Cells("X_CORRIGIR").Value = True Then
                        dgv_Sistema.Rows(e.RowIndex).Cells("X_CORRIGIR").Value = False
                    Else
                        dgv_Sistema.Rows(e.RowIndex).Cells("X_CORRIGIR").Value = True
                    End If
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
