' Filters and reformats the keystrokes typed into txt_Para according to the column type held in
' Tipo_Dados and, for some types, the field chosen in cmb_Campos. Focus loss and validation of the
' same box are then handed to shared routines. The KeyPress handler replaces e.KeyChar with what
' the helper functions return, so those helpers decide which character the box actually receives.
' Tipo_Dados and cmb_Campos.Text are both read on every keystroke, so changing either one changes
' the filtering at once.
Imports System.Drawing.Text

Partial Public Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    Private Sub txt_Para_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Para.KeyPress
        Try
            ' Any type name not listed falls to Case Else and is handled the same way as varchar
            ' and bit, through Letras.
            Select Case Tipo_Dados
                Case "varchar"
                    Select Case cmb_Campos.Text
                        Case "TIPO ITEM"
                            ' TIPO ITEM is the only varchar field given numeric filtering. The
                            ' character becomes its UTF-16 code (for example '7' becomes 55) and
                            ' is passed to Numeros, and the returned code becomes the character
                            ' the box receives.
                            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                        Case Else
                            e.KeyChar = Letras(e.KeyChar, False)
                    End Select
                Case "decimal", "numeric"
                    Select Case cmb_Campos.Text
                        Case "NCM"
                        Case "GÊNERO"
                        Case "OBSERVAÇÕES"
                        Case "SITUAÇÃO TRIBUTÁRIA PDV"
                        Case "ALÍQUOTA ICMS"
                        Case "MARGEM ST - MVA"
                        Case "VALOR DE VENDA EM %"
                            ' For these percentage and value fields, a minus sign leaves the
                            ' handler before NumerosD runs, so '-' reaches the box unchanged.
                            ' Cases with empty bodies do nothing, and every field, listed or not,
                            ' continues to NumerosD below.
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR DE VENDA EM R$"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR CUSTO FINAL EM %"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR CUSTO FINAL EM R$"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "SUBGRUPO"
                        Case "UNIDADE"
                        Case "VALOR DE VENDA DOIS EM %"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR DE VENDA DOIS EM R$"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR MINIMO DE VENDA EM %"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR MINIMO DE VENDA EM R$"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR DO CUSTO GERENCIAL"
                        Case "% CUSTO ALOCADO MARKUP"
                        Case "% DESPESA ALOCADA MARKUP"
                        Case "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]"
                        Case "NATUREZA ESTOQUE FORA UF"
                        Case "NATUREZA ESTOQUE DENTRO UF"
                        Case "OBSERVAÇÕES NOTA FISCAL"

                        Case "ALÍQUOTA IPI"

                        Case "% LUCRO ESTIMADO"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "% LUCRO MÍNIMO ESTIMADO"
                            If e.KeyChar = "-" Then
                                Exit Sub
                            End If
                        Case "VALOR LUCRO MÍNIMO ESTIMADO"
                        Case "% RED. ICMS"
                        Case "% COMISSÃO PRODUTO"
                        Case "ALÍQUOTA PIS DACON - ENTRADA"
                        Case "ALÍQUOTA COFINS DACON - ENTRADA"
                        Case "ALÍQUOTA PIS DACON - SAÍDA"
                        Case "ALÍQUOTA COFINS DACON - SAÍDA"
                        Case "GRADE TRIBUTÁRIA"
                        Case "CONTA CONTÁBIL RECEITA EFD CONT."
                        Case "CONTA CONTÁBIL DESPESA EFD CONT."
                        Case "CONTA CONTÁBIL DÉBITO NF ENTRADA"
                        Case "ESTOQUE MÍNIMO"
                        Case "ESTOQUE MÁXIMO"
                        Case "DETALHAMENTO CLASSIFICAÇÃO TRIBUTÁRIA IBS/CBS"
                    End Select
                    ' Every decimal or numeric keystroke that did not exit above is filtered here.
                    ' NumerosD also receives the active control's current text, so its result can
                    ' depend on what has already been typed. Convert.ToChar throws
                    ' OverflowException if it gets back a value outside 0 to 65535.
                    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
                Case "bit"
                    e.KeyChar = Letras(e.KeyChar, False)
                Case "int"
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As Exception
            ' Any exception, including that overflow, is reported through Trata_Erros together
            ' with the handler's name obtained by reflection. The keystroke keeps whatever value
            ' e.KeyChar held when the error occurred.
            Call Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Para_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Para.LostFocus
        ' Focus loss is delegated to SemFocus with the form, this box and the value 1.
        Call SemFocus(Me, txt_Para, 1)
    End Sub

    Private Sub txt_Para_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Para.Validating

        ' Formata_Campos runs each time the box validates. e.Cancel is never set here, so
        ' validation never holds focus in the box.
        Call Formata_Campos()

    End Sub

End Class
