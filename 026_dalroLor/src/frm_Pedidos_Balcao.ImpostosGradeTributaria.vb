Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios

''' <summary>
''' The taxes of the item being entered, kept for its unit value with ICMS ST (AtualizarValorUnitarioSt)
''' in CamposCalculoInterno: from the product's tax grid for the order's customer when it has one, as
''' ObterCodigoNatureza reads it; otherwise the product's own nature (Busca_Natureza) and its ICMS rate.
''' </summary>
Partial Public Class frm_Pedidos_Balcao

    Private Sub ObterImpostosComGradeOuSemGradeTributaria()
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            CamposCalculoInterno = New CamposCalculoValorUnitarioSt

            Dim Grade As Mivorio.Empresarial.Entities.Faturamento.DadosGradeTributaria = Nothing
            If IsNumeric(txt_Codigo.Text) Then
                If _contexto Is Nothing Then _contexto = IoC.Kernel.Get(Of BancoContexto)()
                Grade = New Mivorio.Empresarial.Negocios.Faturamento.BuscaGradeTributariaServico(_contexto, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.PedidoBalcao,
                                                                                                 CInt(txt_Codigo.Text), Nothing).Buscar(CInt(txt_Produto.Text))
            End If

            If Grade IsNot Nothing Then
                If Grade.CodigoCmeSaida.GetValueOrDefault > 0 Then Cod_CME = CStr(Grade.CodigoCmeSaida.Value) Else Cod_CME = Busca_Natureza()
                CamposCalculoInterno.aliquotaIcmsGradeTributaria = Grade.AliquotaIcms.GetValueOrDefault
                CamposCalculoInterno.aliquotaIcmsStGradeTributaria = Grade.AliquotaIcmsSubstituto.GetValueOrDefault
                CamposCalculoInterno.aliquotaMargemStGradeTributaria = Grade.MargemSituacaoTributaria.GetValueOrDefault
                CamposCalculoInterno.reducaoIcmsGradeTributaria = Grade.PercentualReducaoIcms.GetValueOrDefault
                CamposCalculoInterno.reducaoIcmsStGradeTributaria = Grade.PercentualReducaoIcmsSt.GetValueOrDefault
                ' A reduction from the grid is used only when above zero; otherwise the product's own.
                If Grade.PercentualReducaoIcms.GetValueOrDefault > 0 Then
                    txt_PrReducao.Text = CStr(Grade.PercentualReducaoIcms.Value)
                Else
                    txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                End If
            Else
                Cod_CME = Busca_Natureza()
                Dim Al_ICMS As String = "0"
                Get_Aliquota_ICMS(Cod_CME, Al_ICMS)
                CamposCalculoInterno.aliquotaIcmsGradeTributaria = If(IsNumeric(Al_ICMS), CDec(Al_ICMS), 0D)
                txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
            End If
            CamposCalculoInterno.valorUnitarioAnterior = Funcoes.ToDecimal(txt_VlUnitario.Text)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
