' Looks up the price-table code typed into txt_Tabela_Preco among active rows of
' TBL_TABELA_PRECOS, then either shows its description in lbl_Tabela_Preco or flags the field
' through the main form's ErrorProvider and cancels validation. The button opens the price-table
' search form. Both handlers pass any exception to Trata_Erros with the handler's name rather than
' letting it propagate.
Imports Mivorio.Empresarial.Utilitarios
Imports ADODB
Imports System.ComponentModel

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating

        Try

            ' Text equal to txt_DescCampo returns before any lookup, leaving the label and error
            ' indicator unchanged.
            If txt_Tabela_Preco.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' Only numeric text reaches the query; other text blanks the label without cancelling
            ' validation.
            If IsNumeric(txt_Tabela_Preco.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                ' DoEvents lets the status text repaint before the query runs.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim str As String
                With rs
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount an accurate count for the zero-row
                    ' test below.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                str = "SELECT DS_TABELA_PRECO " &
                      "FROM DBO.TBL_TABELA_PRECOS " &
                      "WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " " &
                      "AND X_ATIVO = 1 "

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rs, str)

                str = String.Empty

                If rs.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                    ' Cancelling keeps focus in the field, so typing 7 with no active table 7
                    ' holds the user there.
                    e.Cancel = True

                Else

                    lbl_Tabela_Preco.Text = CStr(rs.Fields("DS_TABELA_PRECO").Value)

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

                End If

                rs.Close()
                rs = Nothing

            Else
                lbl_Tabela_Preco.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try

            ' Stores this form's name in the shared frm_Nome before the search opens.
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try
    End Sub

End Class
