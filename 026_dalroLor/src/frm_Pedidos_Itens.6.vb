' Works out and checks item-level pricing rules for the order-items form: whether a material needs
' weapon or serial-number control, which serial numbers are recorded for an item, and which
' special discount applies to the current customer and product.
' Validar_Desconto_Maximo_Saidas_Usuario first calls Get_lbl_Desconto_Condicao_Especial so
' lbl_Desconto_especial holds the special discount before the entered discount is compared with it
' and with the user's own limit. Customer and payment-method codes are read from the parent form
' frm_Pedidos, so that form must be filled in first.
Imports System.Reflection
Imports Mivorio.Empresarial.BD.Tabelas.Faturamento.Pedidos
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Pedidos_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True when the material is flagged as a weapon or uses serial-number control; an empty code
    ''' returns False without a lookup.
    ''' </summary>
    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean
        Try
            If String.IsNullOrEmpty(codigoMaterial) Then
                Return False
            End If

            Dim material As Material = _materialRepositorio.BuscarMaterial(codigoMaterial)

            Return material.ControleArmamento = TipoControleArmamento.Arma OrElse material.UsarControleNumeroSerie
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza Do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Fetches the serial numbers stored for one item of one order through the order service; on an
    ''' exception the error is reported and Nothing is returned.
    ''' </summary>
    Private Function RetornarNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As List(Of PedidoItemNumeroSerie)
        Try
            Return _pedidoServico.ObterTodosNumeroSeriePedidoItem(codigoLancamento, codigoMaterial, codigoItem)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                                "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Appends the serial numbers to the item note after a space, comma-separated, and saves it.
    ''' For example, note "Cx" with serials A1 and B2 becomes "Cx A1, B2". An empty list leaves the
    ''' note unchanged and nothing is saved.
    ''' </summary>
    Private Sub AdicionarNumerosSerieObservacaoItem(quantidadeNumeroSerieInformada As List(Of PedidoItemNumeroSerie), codigoNota As Integer, codigoItem As Integer)
        If quantidadeNumeroSerieInformada.Count > 0 Then
            txt_OBS.Text = String.Format("{0} {1}", txt_OBS.Text, String.Join(", ", quantidadeNumeroSerieInformada.Select(Function(pedido As PedidoItemNumeroSerie) pedido.NumeroDsSerie)))

            ' The note is kept to at most 500 characters, so serials at the end of a long note are
            ' cut off.
            If Len(txt_OBS.Text) > 500 Then
                txt_OBS.Text = txt_OBS.Text.Substring(0, 500)
            End If

            ' The service takes the item code before the note code, which is the reverse of this
            ' method's parameter order.
            _pedidoServico.AtualizarObservacaoItem(codigoItem, codigoNota, txt_OBS.Text)
        End If
    End Sub

    ''' <summary>
    ''' Fills lbl_Desconto_especial with the special discount for the current customer and product,
    ''' or leaves it blank. It tries three levels in turn, stopping at the first match: the exact
    ''' material, then the material's subgroup, then a general rule with neither set.
    ''' </summary>
    Private Sub Get_lbl_Desconto_Condicao_Especial()
        Dim Rst_Descontos As ADODB.Recordset = Nothing
        Try

            ' Cleared first so that any early exit leaves no stale discount from the previous
            ' product.
            lbl_Desconto_especial.Text = ""

            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            If Not IsNumeric(frm_Pedidos.txt_Cliente.Text) Then Exit Sub

            Dim _Ultima_Forma_Pagamento As String = ""

            '>>> Primeiro busca tabela de formas de pagamento especiais para o cliente e condição geral habilitada
            _Ultima_Forma_Pagamento = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name,
                                                                 "CD_FORMA_PAGAMENTO",
                                                                 "SEL_ENTIDADES_CONDICOES_ESPECIAIS",
                                                                 "CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text & " AND X_GERAL_CONDICAO_ESPECIAL = 1", "", "")
            '<<<<<<<<<<<<<<<<<<<<<<<<<<

            '>>> Se não estiver cadastrado na tabela de formas de pagamento especiais para o cliente e condição geral habilitada, busca com base na forma de pagamento
            If Not IsNumeric(_Ultima_Forma_Pagamento) AndAlso IsNumeric(frm_Pedidos.txt_FrPagto.Text) Then
                ' Used only when no general special condition exists for the customer. It then
                ' checks that the payment method chosen on the order has its own entry.
                _Ultima_Forma_Pagamento = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name,
                                                          "CD_FORMA_PAGAMENTO",
                                                          "TBL_ENTIDADES_CONDICOES_ESPECIAIS",
                                                          "(CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text & ")" _
                                                          & " AND (CD_FORMA_PAGAMENTO = " & frm_Pedidos.txt_FrPagto.Text & ")", "", "")
            End If
            '<<<<<<<<<<<<<<<<<<<<<<<<<<

            If Not IsNumeric(_Ultima_Forma_Pagamento) Then Exit Sub

            Rst_Descontos = New ADODB.Recordset
            Dim _Sql_Descontos As String = ""

            With Rst_Descontos
                .ActiveConnection = CnBanco
                ' A client-side cursor is used so RecordCount returns the real row count, which
                ' the checks below rely on.
                .CursorLocation = Global.ADODB.CursorLocationEnum.adUseClient
            End With

            '>>> Primeiro tenta achar desconto especial por material
            _Sql_Descontos = "SELECT VL_VENDA, PR_DESCONTO" _
                           & " FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS" _
                           & " WHERE (CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text & ")" _
                           & " AND (CD_FORMA_PAGAMENTO = " & _Ultima_Forma_Pagamento & ")" _
                           & " AND (CD_MATERIAL = " & txt_Produto.Text & ")"

            Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Descontos, _Sql_Descontos)
            _Sql_Descontos = String.Empty

            If Rst_Descontos.RecordCount > 0 Then
                lbl_Desconto_especial.Text = Rst_Descontos.Fields("PR_DESCONTO").Value
            Else

                Dim _Codigo_Subgrupo As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SUBGRUPO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")
                '>>> Se NÃO achou desconto especial por material, tenta por subgrupo
                If IsNumeric(_Codigo_Subgrupo) Then

                    ' The recordset must be closed before Abrir_RecordSet can reopen it with a new
                    ' query. ADO's open state and ConnectionState.Open share the value 1, so this
                    ' comparison works.
                    If Rst_Descontos.State = ConnectionState.Open Then
                        Rst_Descontos.Close()
                    End If

                    _Sql_Descontos = "SELECT VL_VENDA, PR_DESCONTO" _
                                   & " FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS" _
                                   & " WHERE (CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text & ")" _
                                   & " AND (CD_FORMA_PAGAMENTO = " & _Ultima_Forma_Pagamento & ")" _
                                   & " AND (CD_SUBGRUPO = " & _Codigo_Subgrupo & ")"

                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Descontos, _Sql_Descontos)
                    _Sql_Descontos = String.Empty

                End If
                    ' When the subgroup is not numeric, the recordset still holds the empty
                    ' material query. The IsNumeric check stops that result from being read as a
                    ' subgroup match.
                    If IsNumeric(_Codigo_Subgrupo) AndAlso Rst_Descontos.RecordCount > 0 Then
                        lbl_Desconto_especial.Text = Rst_Descontos.Fields("PR_DESCONTO").Value
                    Else

                        '>>> Se NÃO achou desconto especial por subgrupo, tenta por forma pagamento geral
                        If Rst_Descontos.State = ConnectionState.Open Then
                            Rst_Descontos.Close()
                        End If

                        ' This is the last level: a customer and payment-method rule tied to no
                        ' material or subgroup.
                        _Sql_Descontos = "SELECT VL_VENDA, PR_DESCONTO" _
                                       & " FROM DBO.TBL_ENTIDADES_CONDICOES_ESPECIAIS" _
                                       & " WHERE (CD_ENTIDADE = " & frm_Pedidos.txt_Cliente.Text & ")" _
                                       & " AND (CD_FORMA_PAGAMENTO = " & _Ultima_Forma_Pagamento & ")" _
                                       & " AND (CD_SUBGRUPO IS NULL AND CD_MATERIAL IS NULL)"

                        Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Descontos, _Sql_Descontos)

                        If Rst_Descontos.RecordCount > 0 Then
                            lbl_Desconto_especial.Text = Rst_Descontos.Fields("PR_DESCONTO").Value
                        End If
                        '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
                    End If
                '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<
            End If
            '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<

            Rst_Descontos.Close()
            Rst_Descontos = Nothing

            Call Formata_Campos()

            ' The status bar is set back to ready only on the success path.
            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' State 1 means open, so only a recordset that was actually opened is closed before
            ' the error is reported.
            If Rst_Descontos IsNot Nothing AndAlso Rst_Descontos.State = 1 Then Rst_Descontos.Close()
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the entered discount against the user's maximum, and may ask for an authorization to
    ''' let a larger one through. The special discount is recalculated first so the exemption below
    ''' uses current data.
    ''' </summary>
    Public Sub Validar_Desconto_Maximo_Saidas_Usuario()
        Get_lbl_Desconto_Condicao_Especial()

        ' When the setting allows it, a discount within the special condition skips the user
        ' limit. For example, with a special discount of 10 an entry of 8 exits here, while an
        ' entry of 12 goes on to the user-limit check.
        If X_Permitir_Desconto_Condicao_Especial_Superior_Usuario AndAlso
           Trim(lbl_Desconto_especial.Text) <> "" AndAlso
           (CDbl(lbl_Desconto_especial.Text) > 0 And CDbl(txt_PrDesconto.Text) <= CDbl(lbl_Desconto_especial.Text)) Then
            Exit Sub
        End If


        ' A user maximum of zero or less means no limit is enforced.
        If CDbl(Pr_Maximo_Desconto_Usuario) > 0 Then

            If CDbl(txt_PrDesconto.Text) > CDbl(Pr_Maximo_Desconto_Usuario) Then
                If MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA O USUÁRIO ATUAL!" & vbNewLine & vbNewLine &
                          "DESEJA AUTORIZAR CRÉDITO/VENDA?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    ' frm_Chamou tells the authorization form who called it. X_Autorizou_Credito
                    ' is read once that form returns.
                    frm_Chamou = Me.Name & "_Desconto_Maximo"
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                    If Not X_Autorizou_Credito Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                    ' The error mark is cleared only after an authorization is granted. A refused
                    ' prompt leaves the field flagged.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "Percentual de Desconto Superior ao Permitido para o Usuário Atual.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        End If
    End Sub

End Class
