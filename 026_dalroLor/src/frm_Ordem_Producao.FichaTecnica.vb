''' <summary>
''' The cost update of the technical sheets of the products an order produced, as the third-party
''' production order does it: each produced product with a technical sheet gets its average cost.
''' </summary>
Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

    Private Sub Atualiza_Ficha_Tecnica()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Buscando Produtos da Nota Fiscal."
            Application.DoEvents()

            Dim Tb_Itens_Nota As New ADODB.Recordset
            Dim _Filtro As String = ""

            With Tb_Itens_Nota
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Each produced product of the order in lbl_Cod comes with its consumption cost
                ' per unit produced. For example, a total consumption cost of 500 over 20 units
                ' produced gives 25.
                _Filtro = "SELECT CD_MATERIAL, (VL_TOTAL_CUSTO_CONSUMO / NR_QUANTIDADE_PRODUZIDA) AS VL_TOTAL_CUSTO_CONSUMO FROM DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO WHERE CD_ENTRADA = " & lbl_Cod.Text
                Call Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tb_Itens_Nota, _Filtro)
                _Filtro = String.Empty

                If .RecordCount > 0 Then

                    Dim _Vl_Custo As String = "0"
                    Dim _CustoPendente As Long

                    While Not .EOF

                        ' The per-unit cost from the query is only kept for products with no
                        ' technical sheet. For products with a sheet it is replaced by
                        ' Busca_CustoMedio before anything is written.
                        _Vl_Custo = .Fields("VL_TOTAL_CUSTO_CONSUMO").Value
                        frm_Principal.st_Status.Text = "Aguarde... Verificando de Produto Produzido Possui Ficha Técnica."
                        Application.DoEvents()

                        If Busca_Count("TBL_MATERIAIS_FICHA_TECNICA", "CD_MATERIAL_FICHA_TECNICA = " & .Fields("CD_MATERIAL").Value) > 0 Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Ficha Técnica."
                            Application.DoEvents()

                            _CustoPendente = 0
                            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Pendente Produto."
                            Application.DoEvents()

                            ' Polls once a second while Get_Custo_Pendente reports pending cost
                            ' for the material. After Nr_Segundos_Servidor_Aplicacao rounds it
                            ' goes on anyway. With 30, that means up to 30 seconds of blocking
                            ' this thread per product, after which the current average cost is
                            ' used.
                            While Get_Custo_Pendente(.Fields("CD_MATERIAL").Value)
                                If _CustoPendente >= Nr_Segundos_Servidor_Aplicacao Then
                                    Exit While
                                End If

                                System.Threading.Thread.Sleep(1000)
                                _CustoPendente += 1
                            End While

                            _Vl_Custo = Busca_CustoMedio(.Fields("CD_MATERIAL").Value, Codigo_Filial)

                            ' The comma is replaced by a point so that a decimal-comma culture
                            ' still yields a valid SQL number, e.g. 12,5 becomes 12.5. Every sheet
                            ' row of that material gets the same cost.
                            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FICHA_TECNICA SET VL_CUSTO = " + Replace(CStr(CDbl(_Vl_Custo)), ",", ".") + " WHERE CD_MATERIAL_FICHA_TECNICA = " & .Fields("CD_MATERIAL").Value)

                        End If

                        .MoveNext()

                    End While

                    ' Shown whenever the order has at least one produced product, even when none
                    ' of them had a technical sheet to update.
                    Call MsgBox("Foram Atualizados o Valores de Custo da Ficha Técnica dos Produtos Produzidos!", MsgBoxStyle.Information, My.Application.Info.Title)

                End If

                .Close()

            End With

            Tb_Itens_Nota = Nothing

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name.ToString, Me.Name, Nothing)

        End Try
    End Sub

End Class
