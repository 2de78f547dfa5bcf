' Builds the free-text note of a grouped billing invoice by adding a client tag and, for buyers
' under the Simples Nacional regime, an ICMS credit statement. Observacao_Nome_Cliente only
' returns the longer text for its caller to store. Observacao_Simples_Nacional works out the
' credit from the form's tax settings, runs the share-out procedure, writes the note to
' TBL_NOTAS_FATURAMENTO and then calls GravarMD5. Each method skips its work when its marker text
' is already in the note, so running it again on the same note adds nothing. Status bar messages
' and DoEvents keep the main window responsive at each step.
Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    Private Function Observacao_Nome_Cliente(ByVal Cod_Entidade As String, ByVal Ds_Entidade As String, ByVal Observacao As String) As String

        Dim Retorno As String = ""

        Try

            ' An empty result here means there is nothing to add. The same empty result comes back
            ' when an exception is handled below, so callers cannot tell the two cases apart.
            If Observacao.IndexOf("Cliente: " & Cod_Entidade & " - ") >= 0 Then Return Retorno

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Nome Cliente."
            Application.DoEvents()

            ' A blank note gets the tag alone. Otherwise a space separates the tag from the
            ' existing text, so "Frete pago" becomes "Frete pago Cliente: 10 - LOJA".
            If Trim(Observacao) = "" Then
                Retorno = "Cliente: " & Cod_Entidade & " - " & Ds_Entidade
            Else
                Retorno = Observacao & " " & "Cliente: " & Cod_Entidade & " - " & Ds_Entidade
            End If

        Catch ex As Exception

            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

        Return Retorno

    End Function

    ''' <summary>
    ''' Observacao is passed by value, so the longer note is saved only to the database and is not
    ''' handed back to the caller.
    ''' </summary>
    Private Sub Observacao_Simples_Nacional(ByVal Cod_Lancamento_NF As String, ByVal Observacao As String, ByVal Vl_Produtos As String, ByVal Vl_Total As String)

        'CASO A NOTA SEJA PARA UMA EMPRESA OPTANTE PELO SIMPLES NACIONAL, ENTÃO OBTEM A BASE DE CÁLCULO DO SIMPLES NACIONAL
        If IsNumeric(Cod_Lancamento_NF) Then

            ' Amounts that are not numeric become "0", so the CDbl calls below cannot fail on
            ' them.
            If Not IsNumeric(Vl_Produtos) Then Vl_Produtos = 0
            If Not IsNumeric(Vl_Total) Then Vl_Total = 0

            Try

                If Observacao.IndexOf("EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$") >= 0 Then Exit Sub

                ' This block runs only when the form's tax regime value is 3, the product value is
                ' positive and a credit rate is set.
                If Nr_Tributacao = 3 AndAlso CDbl(Vl_Produtos) > 0 AndAlso CDbl(Pr_Credito_Simples_Nacional) > 0 Then

                    Dim vl_Base_Simples_Nacional As String = ""

                    ' Base mode "0" uses the invoice total as passed in. Any other mode sums
                    ' VL_TOTAL over this invoice's items with tax situation 101, 201 or 900.
                    Select Case Nr_Base_Simples_Nacional

                        Case "0"

                            vl_Base_Simples_Nacional = Vl_Total

                        Case Else

                            frm_Principal.st_Status.Text = "Aguarde... Buscando Base de Cálculo Simples Nacional."
                            Application.DoEvents()

                            vl_Base_Simples_Nacional = Funcoes.Sum_Campo_Tabela("VL_TOTAL", "TBL_NOTAS_FATURAMENTO_ITENS", "(DS_SITTRIBUTARIA = '101' OR DS_SITTRIBUTARIA = '201' OR DS_SITTRIBUTARIA = '900') AND (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

                    End Select

                    ' An empty or non-numeric sum, as when no items match, counts as zero and
                    ' leaves the invoice untouched.
                    If Not IsNumeric(vl_Base_Simples_Nacional) Then vl_Base_Simples_Nacional = "0"

                    If CDbl(vl_Base_Simples_Nacional) > 0 Then

                        If Trim(Observacao) = "" Then
                            ' The credit is the base times the rate divided by 100. A base of 1000
                            ' at 2.5% gives 25, printed in the "Standard" format of the current
                            ' culture.
                            Observacao = "EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format((CDbl(vl_Base_Simples_Nacional) * (CDbl(Pr_Credito_Simples_Nacional) / 100)), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"
                        Else
                            Observacao = Observacao & " " & "EMPRESA OPTANTE PELO SIMPLES NACIONAL PERMITE O APROVEITAMENTO DO CRÉDITO DE ICMS NO VALOR DE R$ " & Format((CDbl(vl_Base_Simples_Nacional) * (CDbl(Pr_Credito_Simples_Nacional) / 100)), "Standard") & "; CORRESPONDENTE À ALÍQUOTA DE " & Pr_Credito_Simples_Nacional & "%, NOS TERMOS DO ART. 23 DA LC 123/2006"
                        End If

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observação Simples Nacional."
                        Application.DoEvents()

                        ' Each amount is rounded to two decimals, and commas become points so the
                        ' statement always uses a decimal point. The share-out runs before the note is
                        ' written, so a failed share-out leaves the invoice for a later run to complete.
                        ConexaoBd.CnBanco.Execute("SP_RATEIO_CREDITO_ICMS_SIMPLES_NACIONAL_NOTAS_FATURAMENTOS " & Cod_Lancamento_NF & ", " & Nr_Base_Simples_Nacional & ", " & Replace(CDbl(Format(CDbl(Pr_Credito_Simples_Nacional), "Standard")), ",", ".") & ", " & Replace(CDbl(Format(CDbl(vl_Base_Simples_Nacional), "Standard")), ",", ".") & ", " & Replace(CDbl(Format((CDbl(vl_Base_Simples_Nacional) * (CDbl(Pr_Credito_Simples_Nacional) / 100)), "Standard")), ",", "."))
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = '" & Replace(Observacao, "'", "''") & "' WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
                        ' This call runs after the update, so it acts on the row that now holds
                        ' the new note.
                        Procedures.GravarMD5(String.Format("CD_LANCAMENTO = {0}", Cod_Lancamento_NF), "TBL_NOTAS_FATURAMENTO", "")
                    End If

                End If

            Catch ex As Exception

                ' Errors are reported through Trata_Erros with the method name. If the update
                ' fails after the procedure call, the share-out stays stored without its note.
                Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

            End Try

        End If

    End Sub

End Class
