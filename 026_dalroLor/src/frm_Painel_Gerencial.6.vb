' Loads the grouped billing data behind a management panel's grid and chart for one chosen
' grouping, reading it through ADODB recordsets. The single method runs the query built for that
' grouping and turns each row into a grid line in Linha_Grid and into chart labels and values in
' Eixo_X and Eixo_Y, with Eixo_Y2 used only by the period view. It also gathers the codes it
' showed. It then sums the rows of the user's temporary table that were left out of that list into
' a "DEMAIS" line. For clients and products it also appends a totals line. The four lists are form
' fields, replaced on every call, so after it returns they hold only this grouping's data.
Imports ADODB
Imports System.Windows.Forms.DataVisualization.Charting
Partial Public Class frm_Painel_Gerencial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ds_Box is compared against the DS_GB_* constants to pick one branch per row, and it is used
    ''' in the status text, the query key and the "DEMAIS" labels; a value that matches none of the
    ''' constants leaves every list empty.
    ''' </summary>
    Private Sub Carregar_Dados_Faturamento_Temporaria(ByRef Ds_Box As String)

        Dim Mensagem As String = "Agrupando dados de " & Ds_Box
        Atualizar_Menu_Status(Mensagem)

        ' The same recordset object is used for the main query and, for clients and products, for
        ' the totals query later on.
        Dim Rst_Select_Faturamento_Temp As New Recordset

        Try

            Dim Sql As String = String.Empty

            ' Eixo_X and Eixo_Y are kept parallel: each label appended below is followed by
            ' exactly one value, so index i of one matches index i of the other.
            Linha_Grid = New List(Of String())
            Eixo_X = New List(Of String())
            Eixo_Y = New List(Of Double())
            Eixo_Y2 = New List(Of Double())

            Dim Soma_Vl_Faturado_Demais As String
            Dim Soma_Vl_Devolucao_Demais As String
            Dim Soma_Qtd_Demais As String
            Dim Linha As String()

            ' Comma-separated list of the key codes already shown, for example "10, 25". It is
            ' later placed inside NOT IN(...) to find the rows that were left out.
            Dim Codigos_de_Exibicao As String = String.Empty
            ' Key column name for the active grouping. It stays empty for the cash/term, period
            ' and seller groupings, and for payment methods when no term method was read, so no
            ' "DEMAIS" line is built in those cases.
            Dim CampoValor As String = String.Empty

            With Rst_Select_Faturamento_Temp
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is used here, since the RecordCount test below relies on a
                ' known row count.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Mensagem is reused as the lookup key that Monta_Sql_Faturamento turns into the
                ' query for this grouping.
                Mensagem = DS_ABA_FATURAMENTO & Ds_Box
                Sql = Monta_Sql_Faturamento(Mensagem)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Select_Faturamento_Temp, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then
                    Do While Not .EOF

                        If Ds_Box = DS_GB_CLIENTE Then
                            ' Grid row: code, description, billed amount and returned amount, with
                            ' the amounts shown as "R$ " plus the standard two-decimal format.
                            Linha = {.Fields("CD_ENTIDADE").Value, .Fields("DS_ENTIDADE").Value, "R$ " & Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"), "R$ " & Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard")}
                            Linha_Grid.Add(Linha)
                            ' A bar is added only for a positive billed amount, so zero or
                            ' negative rows appear in the grid but not in the chart.
                            If Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_FATURADO").Value > 0 Then

                                ' Long names are cut so chart labels stay short. For example,
                                ' "DISTRIBUIDORA CENTRAL LTDA" with code 123 becomes
                                ' "DISTRIBUIDORA CENT-123".
                                If Trim(.Fields("DS_ENTIDADE").Value).Length > 18 Then
                                    Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_ENTIDADE").Value)).Substring(0, 18) & "-" & Trim(CStr(.Fields("CD_ENTIDADE").Value))})

                                Else
                                    Eixo_X.Add(New String() {.Fields("DS_ENTIDADE").Value & "-" & Trim(CStr(.Fields("CD_ENTIDADE").Value))})

                                End If
                                ' The value is formatted to a string and then implicitly converted
                                ' back to Double for the chart series.
                                Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"))})
                            End If
                            ' Returns get their own bar. The name is cut to 11 characters to leave
                            ' room for " - Dev", so the example above gives "DISTRIBUIDO-123 -
                            ' Dev".
                            If Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_DEVOLUCAO").Value > 0 Then
                                If Trim(.Fields("DS_ENTIDADE").Value).Length > 18 Then
                                    Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_ENTIDADE").Value)).Substring(0, 11) & "-" & Trim(CStr(.Fields("CD_ENTIDADE").Value)) & " - Dev"})
                                Else
                                    Eixo_X.Add(New String() {.Fields("DS_ENTIDADE").Value & "-" & Trim(CStr(.Fields("CD_ENTIDADE").Value)) & " - Dev"})
                                End If
                                Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard"))})
                            End If

                            ' A separator is added only once the list already holds a code, so the
                            ' result never starts with ", ".
                            If Trim(Codigos_de_Exibicao) <> "" Then Codigos_de_Exibicao = Codigos_de_Exibicao & ", "
                            Codigos_de_Exibicao = Codigos_de_Exibicao & .Fields("CD_ENTIDADE").Value
                            CampoValor = "CD_ENTIDADE"

                        End If

                        If Ds_Box = DS_GB_PRODUTO Then
                            ' Product rows carry a fifth column with the formatted quantity, which
                            ' client rows do not have.
                            Linha = {.Fields("CD_MATERIAL").Value, .Fields("DS_MATERIAL").Value, "R$ " & Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"), "R$ " & Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard"), Format(Rst_Select_Faturamento_Temp.Fields("QUANTIDADE").Value, "Standard")}
                            Linha_Grid.Add(Linha)
                            If Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_FATURADO").Value > 0 Then
                                If Trim(.Fields("DS_MATERIAL").Value).Length > 18 Then
                                    Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_MATERIAL").Value)).Substring(0, 18) & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value))})
                                Else
                                    Eixo_X.Add(New String() {.Fields("DS_MATERIAL").Value & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value))})
                                End If
                                Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"))})
                            End If
                            If Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_DEVOLUCAO").Value > 0 Then
                                If Trim(.Fields("DS_MATERIAL").Value).Length > 18 Then
                                    Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_MATERIAL").Value)).Substring(0, 11) & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value)) & " - Dev"})
                                Else
                                    Eixo_X.Add(New String() {.Fields("DS_MATERIAL").Value & "-" & Trim(CStr(.Fields("CD_MATERIAL").Value)) & " - Dev"})
                                End If
                                Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "Standard"))})
                            End If
                            If Trim(Codigos_de_Exibicao) <> "" Then Codigos_de_Exibicao = Codigos_de_Exibicao & ", "
                            Codigos_de_Exibicao = Codigos_de_Exibicao & .Fields("CD_MATERIAL").Value
                            CampoValor = "CD_MATERIAL"
                        End If

                        If Ds_Box = DS_GB_PRAZOAVISTA Then
                            ' Payment type "0" is shown as "A Vista" and any other code as "A
                            ' Prazo". Both the grid and the chart get one entry per row, whatever
                            ' the amount.
                            Linha = {.Fields("CD_TIPO_PGTO").Value, IIf(.Fields("CD_TIPO_PGTO").Value = "0", "A Vista", "A Prazo"), "R$ " & Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"), "R$ " & Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard")}
                            Linha_Grid.Add(Linha)
                            If Trim(.Fields("CD_TIPO_PGTO").Value) = "0" Then

                                Eixo_X.Add(New String() {"A Vista"})
                            Else

                                Eixo_X.Add(New String() {"A Prazo"})
                            End If
                            Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"))})

                        End If

                        If Ds_Box = DS_GB_FORMAPGTO Then

                            ' Only payment methods that X_FormaPgto_APrazo accepts are shown in
                            ' the grid and chart.
                            If X_FormaPgto_APrazo(.Fields("CD_FORMA_PGTO").Value) Then

                                Linha = {.Fields("CD_FORMA_PGTO").Value, .Fields("DS_FORMA_PAGAMENTO").Value, "R$ " & Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"), "R$ " & Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard")}
                                Linha_Grid.Add(Linha)
                                If Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_FATURADO").Value > 0 Then
                                    If Trim(.Fields("DS_FORMA_PAGAMENTO").Value).Length > 18 Then
                                        Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_FORMA_PAGAMENTO").Value)).Substring(0, 18) & "-" & Trim(CStr(.Fields("CD_FORMA_PGTO").Value))})
                                    Else
                                        Eixo_X.Add(New String() {.Fields("DS_FORMA_PAGAMENTO").Value & "-" & Trim(CStr(.Fields("CD_FORMA_PGTO").Value))})

                                    End If
                                    Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"))})
                                End If
                                If Trim(Codigos_de_Exibicao) <> "" Then Codigos_de_Exibicao = Codigos_de_Exibicao & ", "
                                Codigos_de_Exibicao = Codigos_de_Exibicao & .Fields("CD_FORMA_PGTO").Value
                                CampoValor = "CD_FORMA_PGTO"
                            Else

                                ' Rejected methods are still added to the code list, so the NOT IN
                                ' filter also leaves them out of the "DEMAIS" sums.
                                If Trim(Codigos_de_Exibicao) <> "" Then Codigos_de_Exibicao = Codigos_de_Exibicao & ", "
                                Codigos_de_Exibicao = Codigos_de_Exibicao & .Fields("CD_FORMA_PGTO").Value

                            End If
                        End If

                        If Ds_Box = DS_GB_ESTADO Then
                            Linha = {.Fields("CD_UF").Value, .Fields("DS_UF").Value, "R$ " & Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"), "R$ " & Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard")}
                            Linha_Grid.Add(Linha)
                            If Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_FATURADO").Value > 0 Then

                                ' States and cities use the name alone as the label, without the
                                ' "-code" suffix, and they get no returns bar.
                                If Trim(.Fields("DS_UF").Value).Length > 18 Then
                                    Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_UF").Value)).Substring(0, 18)})
                                Else
                                    Eixo_X.Add(New String() {.Fields("DS_UF").Value})

                                End If

                                Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"))})
                            End If
                            If Trim(Codigos_de_Exibicao) <> "" Then Codigos_de_Exibicao = Codigos_de_Exibicao & ", "
                            Codigos_de_Exibicao = Codigos_de_Exibicao & .Fields("CD_UF").Value
                            CampoValor = "CD_UF"
                        End If

                        If Ds_Box = DS_GB_CIDADES Then
                            ' City rows have five columns, with the state name between the city
                            ' name and the amounts.
                            Linha = {.Fields("CD_CIDADE").Value, .Fields("DS_CIDADE").Value, .Fields("DS_UF").Value, "R$ " & Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"), "R$ " & Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard")}
                            Linha_Grid.Add(Linha)
                            If Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_FATURADO").Value > 0 Then

                                If Trim(.Fields("DS_CIDADE").Value).Length > 18 Then
                                    Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_CIDADE").Value)).Substring(0, 18)})
                                Else
                                    Eixo_X.Add(New String() {.Fields("DS_CIDADE").Value})

                                End If
                                Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL_FATURADO").Value, "standard"))})
                            End If
                            If Trim(Codigos_de_Exibicao) <> "" Then Codigos_de_Exibicao = Codigos_de_Exibicao & ", "
                            Codigos_de_Exibicao = Codigos_de_Exibicao & .Fields("CD_CIDADE").Value
                            CampoValor = "CD_CIDADE"

                        End If

                        If Ds_Box = DS_GB_PERIODO Then
                            ' The label is month/year; the "0#" format pads month 3 to "03".
                            ' Billed values go to Eixo_Y and returned values to Eixo_Y2, giving
                            ' two series over the same labels. No grid row is built for this
                            ' grouping.
                            Eixo_X.Add(New String() {Format(.Fields("MES").Value, "0#") & "/" & .Fields("ANO").Value})
                            Eixo_Y.Add(New Double() {Format(.Fields("VL_TOTAL_FATURADO").Value, "standard")})
                            Eixo_Y2.Add(New Double() {Format(.Fields("VL_TOTAL_DEVOLUCAO").Value, "standard")})
                        End If

                        If Ds_Box = DS_GB_VENDEDORES Then
                            Linha = {.Fields("CD_VENDEDOR").Value, .Fields("DS_ENTIDADE").Value, CStr(.Fields("QTD_VENDA").Value), "R$ " & Format(.Fields("VL_TOTAL").Value, "standard")}
                            Linha_Grid.Add(Linha)
                            ' Seller rows use VL_TOTAL and QTD_VENDA instead of the
                            ' billed/returned pair.
                            If .Fields("VL_TOTAL").Value > 0 Then

                                If Trim(.Fields("DS_ENTIDADE").Value).Length > 18 Then
                                    Eixo_X.Add(New String() {Trim(CStr(.Fields("DS_ENTIDADE").Value)).Substring(0, 18)})
                                Else
                                    Eixo_X.Add(New String() {.Fields("DS_ENTIDADE").Value})

                                End If
                                Eixo_Y.Add(New Double() {(Format(.Fields("VL_TOTAL").Value, "standard"))})

                            End If
                        End If

                        .MoveNext()
                    Loop
                End If
                ' The recordset is closed before it is reopened with the totals query below.
                .Close()

                If Trim(CampoValor) <> "" Then

                    ' Each sum covers only the current user's rows whose key is not in the shown
                    ' list, for example "CD_USUARIO = 7 AND CD_ENTIDADE NOT IN(10, 25)". The
                    ' results come back as strings and are compared numerically below.
                    Soma_Vl_Faturado_Demais = Sum_Campo_Tabela("VL_TOTAL_FATURAMENTO", "SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO", "CD_USUARIO = " & Codigo_Usuario & " AND " & CampoValor & " NOT IN(" & Codigos_de_Exibicao & ")")
                    Soma_Vl_Devolucao_Demais = Sum_Campo_Tabela("VL_TOTAL_DEVOLUCAO", "SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO", "CD_USUARIO = " & Codigo_Usuario & " AND " & CampoValor & " NOT IN(" & Codigos_de_Exibicao & ")")
                    Soma_Qtd_Demais = Sum_Campo_Tabela("NR_QUANTIDADE", "SEL_TMP_PAINEL_GERENCIAL_FATURAMENTO", "CD_USUARIO = " & Codigo_Usuario & " AND " & CampoValor & " NOT IN(" & Codigos_de_Exibicao & ")")
                    ' The grid gets a "DEMAIS" row when either leftover sum is positive. Its code
                    ' is 0 and its label is "DEMAIS " plus the upper-cased grouping name.
                    If Soma_Vl_Faturado_Demais > 0 OrElse Soma_Vl_Devolucao_Demais > 0 Then

                        Linha = {0, "DEMAIS " & Ds_Box.ToUpper, "R$ " & Format(Soma_Vl_Faturado_Demais, "standard"), "R$ " & Format(Soma_Vl_Devolucao_Demais, "standard"), Format(Soma_Qtd_Demais, "Standard")}

                        If Ds_Box = DS_GB_CIDADES Then

                            ' For cities the row is replaced with four cells: an empty third cell
                            ' and only the billed sum.
                            Linha = {"0", "DEMAIS " & Ds_Box.ToUpper, "", "R$ " & Format(Soma_Vl_Faturado_Demais, "standard")}
                        End If

                        Linha_Grid.Add(Linha)
                    End If

                    ' In the chart, the leftover billed and returned sums each get their own bar,
                    ' and only when positive, matching the per-row rule above.
                    If Soma_Vl_Faturado_Demais > 0 Then
                        Eixo_X.Add(New String() {"DEMAIS " & Ds_Box.ToUpper})
                        Eixo_Y.Add(New Double() {(Format(Soma_Vl_Faturado_Demais, "standard"))})

                    End If

                    If Soma_Vl_Devolucao_Demais > 0 Then
                        Eixo_X.Add(New String() {"DEMAIS " & Ds_Box.ToUpper & " - Dev"})
                        Eixo_Y.Add(New Double() {(Format(Soma_Vl_Devolucao_Demais, "standard"))})
                    End If

                    If Ds_Box = DS_GB_CLIENTE OrElse Ds_Box = DS_GB_PRODUTO Then
                        ' The totals query is built for the current user and runs on the same
                        ' recordset that was closed above.
                        Sql = RetornarValoresLinhaTotal(Codigo_Usuario)
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Select_Faturamento_Temp, Sql)
                        ' The totals row puts the TOTAL field in the description column, with a
                        ' code of 0. It is always the last grid row.
                        Linha = {0, (Rst_Select_Faturamento_Temp.Fields("TOTAL").Value), "R$ " & Format(Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_FATURADO").Value, "Standard"), "R$ " & Format(Rst_Select_Faturamento_Temp.Fields("VL_TOTAL_DEVOLUCAO").Value, "Standard"), Format(Rst_Select_Faturamento_Temp.Fields("QUANTIDADE").Value, "Standard")}
                        Linha_Grid.Add(Linha)
                        Rst_Select_Faturamento_Temp.Close()
                        Rst_Select_Faturamento_Temp = Nothing

                    End If

                End If

            End With

        Catch Ex As Exception
            ' The recordset is closed only if it exists and is still open, since the error may
            ' come before it opens, after it closes, or after it is set to Nothing.
            If Rst_Select_Faturamento_Temp IsNot Nothing AndAlso Rst_Select_Faturamento_Temp.State = ObjectStateEnum.adStateOpen Then
                Rst_Select_Faturamento_Temp.Close()
            End If
            Rst_Select_Faturamento_Temp = Nothing
            ' The error text passed to Trata_Erros includes the method name, so the report shows
            ' which loader failed.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
