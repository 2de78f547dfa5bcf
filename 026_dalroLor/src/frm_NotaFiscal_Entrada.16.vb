' Checks an inbound invoice's items against its purchase order, and prepares stock recalculation
' when an entry is backdated. Verifica_Qtde_OC reads each order item, sums the matching invoice
' item quantities for the current entry, and collects every difference into one message that is
' shown before it returns False. PopularFiltrosEProcessarKardexRetroativo loads the affected
' product codes and the branch into the shared recalculation filter builder. When the first
' record's entry date is before today, it calls DeletarKardexRetroativo, which adds that date as
' the start, builds the filter and waits for the service deletion. Filters set by the first method
' are carried by the builder into the second method's Build, so the two must run in that order.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque
Imports Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Dtos
Imports Mivorio.Empresarial.Negocios.Estoque.RecalculoEstoque.Builders

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when X_Verificar_Qtde_OC is off, when the order has no items, or when every
    ''' order item's quantity equals its summed invoice quantity.
    ''' </summary>
    Private Function Verifica_Qtde_OC() As Boolean

        Dim _Result As Boolean = True

        Dim StrMsg As String = ""

        Dim _Rst As ADODB.Recordset = Nothing
        Dim _Rst_Nf As ADODB.Recordset = Nothing

        Try

            If X_Verificar_Qtde_OC Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Quantidade Ordem de Compra."
                Application.DoEvents()

                _Rst = New ADODB.Recordset
                Dim sSql As String = ""

                _Rst.ActiveConnection = ConexaoBd.CnBanco
                _Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Val turns non-numeric text into 0, so an empty order field queries order 0,
                ' finds no items and lets the check pass.
                sSql = "SELECT CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE " & _
                       "FROM DBO.TBL_COMPRAS_ORDEM_COMPRA_ITENS " & _
                       "WHERE CD_ORDEM_COMPRA = " & CLng(Val(Me.txt_Ordem_Compra.Text)) & _
                       " ORDER BY CD_MATERIAL"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, _Rst, sSql)
                sSql = String.Empty

                If _Rst.RecordCount > 0 Then

                    _Rst_Nf = New ADODB.Recordset

                    _Rst_Nf.ActiveConnection = ConexaoBd.CnBanco
                    _Rst_Nf.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' One invoice query runs per order item, and each query reuses the same
                    ' recordset. Only materials on the order are checked, so invoice materials
                    ' absent from the order produce no message.
                    While Not _Rst.EOF

                        With _Rst_Nf

                            frm_Principal.st_Status.Text = "Aguarde... Verificando Quantidade OC/Item NF."
                            Application.DoEvents()

                            ' State 1 means open, and the recordset must be closed before it can
                            ' be reopened with the next material's query.
                            If .State = 1 Then
                                .Close()
                            End If

                            sSql = "SELECT CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE " & _
                                   "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " & _
                                   "WHERE CD_ENTRADA = " & CLng(Val(Me.lbl_Cod.Text)) & _
                                   " AND CD_MATERIAL = " & _Rst("CD_MATERIAL").Value & _
                                   " ORDER BY CD_MATERIAL"
                            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, _Rst_Nf, sSql)
                            sSql = String.Empty

                            If .RecordCount > 0 Then

                                Dim _Qtde_Nf As Decimal = 0

                                While Not .EOF

                                    frm_Principal.st_Status.Text = "Aguarde... Validando Quantidade OC/Item NF."
                                    Application.DoEvents()

                                    ' The invoice rows for the material are summed, and the total
                                    ' is compared against the whole order quantity below.
                                    _Qtde_Nf = _Qtde_Nf + CDec(_Rst_Nf("NR_QUANTIDADE").Value)

                                    .MoveNext()

                                End While

                                ' For example, an order quantity of 10 against invoice rows of 4
                                ' and 6 matches, while rows of 4 and 5 sum to 9 and are reported.
                                If _Qtde_Nf <> CDec(_Rst("NR_QUANTIDADE").Value) Then
                                    StrMsg = StrMsg & "Produto: " & _Rst("CD_MATERIAL").Value & " - " & _Rst("DS_MATERIAL").Value &
                                                      vbNewLine &
                                                      "Qtde NF: " & Format(_Qtde_Nf, "Standard") & "   Qtde OC: " & Format(CDbl(_Rst("NR_QUANTIDADE").Value), "Standard") & vbNewLine
                                    _Result = False
                                End If

                            Else

                                ' A missing material does not clear _Result here; the non-empty
                                ' message later sets it to False.
                                StrMsg = StrMsg & "Produto: " & _Rst("CD_MATERIAL").Value & " - " & _Rst("DS_MATERIAL").Value &
                                         vbNewLine &
                                         "Qtde NF: " & "[Produto não Encontrado]" & "   Qtde OC: " & Format(CDbl(_Rst("NR_QUANTIDADE").Value), "Standard") & vbNewLine

                            End If

                        End With

                        _Rst.MoveNext()

                    End While

                    If _Rst_Nf.State = 1 Then
                        _Rst_Nf.Close()
                    End If

                    _Rst_Nf = Nothing

                End If

                _Rst.Close()
                _Rst = Nothing

            End If

        Catch ex As Exception

            ' After an error, the entry is treated as not matching the order.
            _Result = False
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally

            ' These checks close recordsets that an exception left open partway through the loops.
            If _Rst_Nf IsNot Nothing AndAlso _Rst_Nf.State = 1 Then
                _Rst_Nf.Close()
            End If
            If _Rst IsNot Nothing AndAlso _Rst.State = 1 Then
                _Rst.Close()
            End If

        End Try

        ' Any collected line, whether a mismatch or a missing material, blocks finalization.
        If Not Trim(StrMsg) = "" Then

            MsgBox("LANÇAMENTO NÃO CONFERE COM A ORDEM DE COMPRA" & vbNewLine & vbNewLine &
                   StrMsg & vbNewLine &
                   "LANÇAMENTO NÃO PODE SER FINALIZADO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            _Result = False

        End If

        Return _Result

    End Function

    ''' <summary>
    ''' Expects at least one row, because the entry date is read from the first row after the codes
    ''' are joined. For example, materials 15, 22 and 40 become "15;22;40".
    ''' </summary>
    Private Function PopularFiltrosEProcessarKardexRetroativo(registros As ADODB.Recordset) As Boolean

        Dim produtosAfetados = ""

        While (Not registros.EOF)

            If produtosAfetados.Length > 0 Then

                produtosAfetados = $"{produtosAfetados};"

            End If

            produtosAfetados = $"{produtosAfetados}{CInt(registros.Fields("CD_MATERIAL").Value)}"

            registros.MoveNext()

        End While

        _filtrosRecalcularEstoqueEnvioDtoBuilder.SetListaCodigoProduto(produtosAfetados)
        _filtrosRecalcularEstoqueEnvioDtoBuilder.SetListaCodigoFilial(Me.txt_Filial.Text)

        ' The loop left the cursor at EOF, so it is rewound before DT_ENTRADA is read.
        registros.MoveFirst()

        ' Date.Today has no time part, so a date earlier today still counts as not backdated,
        ' while any date from yesterday or before does.
        Dim existeRegistroRetroativo = CDate(registros.Fields("DT_ENTRADA").Value) < Date.Today

        If existeRegistroRetroativo Then

            DeletarKardexRetroativo(registros)

        End If

        Return existeRegistroRetroativo

    End Function

    Private Sub DeletarKardexRetroativo(rs As ADODB.Recordset)

        ' The start date goes to the builder as the text form of the first row's date.
        _filtrosRecalcularEstoqueEnvioDtoBuilder.SetDataInicio(CStr(rs.Fields("DT_ENTRADA").Value))
        Dim recalcularEstoqueEnvioDto = _filtrosRecalcularEstoqueEnvioDtoBuilder.Build()

        ' Blocks the form's thread until Deletar finishes. GetResult rethrows any failure here,
        ' and the result is discarded.
        Task.Run(Function() New RecalcularEstoqueService().Deletar(recalcularEstoqueEnvioDto)).GetAwaiter().GetResult()

    End Sub

End Class
