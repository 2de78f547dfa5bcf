' Clears a note's apportioned charges when Verifica_Frete reports freight, optionally asking the
' user first. The note's row is zeroed in TBL_NOTAS_EMITIDAS, GravarMD5 is run for it, and the
' matching totals on frm_Outras_Notas are reset.
Imports Mivorio.Empresarial.Entities
Imports System.Data.OleDb
Imports Mivorio.ViaCep
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.TalsaRo
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    Private Function Zerar_Valores_Rateio(X_Mensagem As Boolean) As Boolean
        ' Starts True, so the result stays True when Verifica_Frete is false or an exception is
        ' caught.
        Zerar_Valores_Rateio = True
        Try
            If Verifica_Frete() Then

                If X_Mensagem Then
                    ' DefaultButton2 makes No the default answer; choosing No returns False and
                    ' leaves the data untouched.
                    If MsgBox("Os Valores de Frete, Valor de Outras, Seguro e Adicional Unitário serão Apagados devido o Calculo do Rateio?" & Chr(13) & "Confirma Operação?",
                              MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                        Zerar_Valores_Rateio = False
                    End If
                End If
                If Zerar_Valores_Rateio Then

                    ' A non-numeric note number throws here, and the handler below reports it
                    ' before anything is zeroed.
                    Dim cdNota As Long = CLng(ed_Nota.Text)
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = 0, VL_FRETEAP = 0, VL_SEGURO = 0, VL_OUTRAS = 0, VL_DESCONTO = 0, VL_TOTAL_ADICIONAL_RATEAR = 0 WHERE CD_NOTA = " & cdNota.ToString())
                    ' Called after the UPDATE, with the same CD_NOTA condition.
                    GravarMD5(String.Format("CD_NOTA = {0}", cdNota.ToString()), "TBL_NOTAS_EMITIDAS", "")

                    ' Sets the parent form's boxes to the zeroed values, written with a comma as
                    ' the decimal separator.
                    frm_Outras_Notas.txt_VlFrete_NF.Text = "0,00"
                    frm_Outras_Notas.txt_VlOutras.Text = "0,00"
                    frm_Outras_Notas.txt_VlSeguro.Text = "0,00"
                    frm_Outras_Notas.txt_VlDesconto.Text = "0,00"
                    frm_Outras_Notas.txt_VlFrete_Conhecimento.Text = "0,00"
                    frm_Outras_Notas.txt_VlAdicionalUnitario.Text = "0,00"
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & Chr(13) & Chr(10) & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function
End Class
