' Rewrites the stored NF-e schema version text of rows 1 to 21 in TBL_NFE_VERSAO to match the
' layout chosen in cmb_Versao, then calls Atualiza_WebServices once the new values are written.
' Progress is shown in the status label on frm_Principal. Any exception is passed to Trata_Erros
' together with the form name and the failing method's name. The mapping from choice to per-row
' values is hard-coded as one UPDATE per row in each Select Case branch, so adding a row or a
' layout means adding statements to every branch that should cover it.
Option Explicit On

Partial Public Class frm_NFe_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "MÉTODOS"

    ''' <summary>
    ''' Reads cmb_Versao.Text at call time, so the combo must already hold the wanted choice.
    ''' Nothing is returned: the result is the updated database rows plus whatever
    ''' Atualiza_WebServices does.
    ''' </summary>
    Private Sub Atualiza_Versao_Schemas()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Versão dos Schemas."
            ' Lets the message loop repaint the status label before the run of blocking database
            ' calls starts. Without it, the "Aguarde" text may not appear until the work is
            ' already over.
            Application.DoEvents()

            ' Matching is on the exact text. Any value other than "1.00", "2.00" or "3.10",
            ' including an empty combo, updates no rows but still falls through to
            ' Atualiza_WebServices.
            Select Case cmb_Versao.Text
                ' The 1.00 choice does not store 1.00 itself. Rows 1 to 6 receive '1.10', rows 7
                ' to 16 receive '1.07' and rows 17 to 21 receive '1.01', so each row group carries
                ' its own version string.
                Case "1.00"
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.10' WHERE CD_VERSAO = 1")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.10' WHERE CD_VERSAO = 2")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.10' WHERE CD_VERSAO = 3")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.10' WHERE CD_VERSAO = 4")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.10' WHERE CD_VERSAO = 5")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.10' WHERE CD_VERSAO = 6")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 7")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 8")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 9")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 10")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 11")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 12")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 13")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 14")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 15")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.07' WHERE CD_VERSAO = 16")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.01' WHERE CD_VERSAO = 17")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.01' WHERE CD_VERSAO = 18")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.01' WHERE CD_VERSAO = 19")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.01' WHERE CD_VERSAO = 20")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '1.01' WHERE CD_VERSAO = 21")

                ' For 2.00, rows 1 to 21 all get '2.00' except row 13, which is handled
                ' differently below.
                Case "2.00"
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 1")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 2")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 3")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 4")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 5")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 6")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 7")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 8")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 9")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 10")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 11")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 12")
                    ' Row 13 is the one row in this branch set to '2.01' rather than '2.00'.
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.01' WHERE CD_VERSAO = 13")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 14")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 15")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 16")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 17")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 18")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 19")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 20")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '2.00' WHERE CD_VERSAO = 21")

                ' The 3.10 branch targets rows 1 through 21 with the 3.10 version instead of a
                ' per-row mix like the 1.00 branch.
                Case "3.10"
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 1")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 2")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 3")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 4")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 5")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 6")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 7")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 8")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 9")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 10")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 11")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 12")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 13")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = 3.10 WHERE CD_VERSAO = 13")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 14")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 15")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 16")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 17")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 18")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 19")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 20")
                    CnBanco.Execute("UPDATE dbo.TBL_NFE_VERSAO SET DS_VERSAO = '3.10' WHERE CD_VERSAO = 21")

            End Select

            ' Runs only after the Select Case finishes, so it sees the versions just written. If
            ' any UPDATE throws, control jumps to the Catch and this call is skipped.
            Atualiza_WebServices()

            ' Reached only when every statement above succeeded. On an exception the status label
            ' keeps the "Aguarde" text, because the Catch does not reset it.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' GetCurrentMethod().Name yields "Atualiza_Versao_Schemas" here and is appended to the
            ' exception message, so the error handler can tell which routine failed. Me.Name
            ' identifies the form, and the third argument is passed as Nothing.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
