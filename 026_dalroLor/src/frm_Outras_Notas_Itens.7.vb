' Helper routines for the item form of "outras notas". They locate an item and can reopen
' insertion, append serial-number descriptions to the item observation, check whether a material
' needs arms or serial control, and delete items or their serial numbers. They also regenerate
' payments when the document type produces receivables or payables, write observation text to the
' item row through ADODB, and resolve and apply the SENAR rate. All of them share the form's text
' boxes (ed_Nota, ed_Item, txt_OBS and others) and the repository fields, and several report
' exceptions through Trata_Erros instead of rethrowing them.
Imports nMivorio.Design.ViewModels.SqlServer
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios.PessoasFisicas
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais
Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

    Private Sub ValidarInserirNovoRegistro(gravacaoAutomaticaLote As Boolean)

        ' Localizar searches by Variaveis.Codigo_Pesquisado, so the typed item code must be copied
        ' there first.
        Variaveis.Codigo_Pesquisado = ed_Item.Text
        Localizar()

        ' A new record is opened either when the form flag asks for it or when batch auto-save
        ' calls this, even if the flag is off.
        If xAbrirTelaParaInserirNovoRegistro OrElse gravacaoAutomaticaLote Then
            Novo(2)
        End If

    End Sub

    Private Sub AdicionarNumerosSerieObservacaoItem(quantidadeNumeroSerieInformada As List(Of OutrasNotasItensNumeroSerie), codigoNota As Integer, codigoItem As Integer)

        ' An empty list changes nothing and saves nothing.
        If quantidadeNumeroSerieInformada.Count > 0 Then

            ' Descriptions are joined with ", " and added after a space; for example, observation
            ' "Caixa" with serials A1 and B2 becomes "Caixa A1, B2".
            txt_OBS.Text = String.Format("{0} {1}",
                                             txt_OBS.Text,
                                             String.Join(", ", quantidadeNumeroSerieInformada.Select(Function(d) d.DescricaoNumeroSerie)))

            ' The observation is capped at 500 characters before saving, the same limit
            ' AtualizarObservacaoNota applies.
            If Len(txt_OBS.Text) > 500 Then
                txt_OBS.Text = txt_OBS.Text.Substring(0, 500)
            End If

            _outrasNotasRepositorio.AtualizarObservacaoItem(codigoItem, codigoNota, txt_OBS.Text)

        End If

    End Sub

    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean

        Try

            ' An empty code returns False without querying the repository.
            If String.IsNullOrEmpty(codigoMaterial) Then Return False

            Dim material As Material = _materialRepositorio.BuscarMaterial(codigoMaterial)

            ' True when the material is an arm or uses serial-number control.
            Return material.ControleArmamento = TipoControleArmamento.Arma OrElse
                    material.UsarControleNumeroSerie

        Catch ex As Exception
            ' After an error is reported, the function falls through and returns the Boolean
            ' default, False.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza Do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try

    End Function

    Private Function RetornarNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As List(Of OutrasNotasItensNumeroSerie)

        Try

            ' On failure the error is reported and the function returns Nothing rather than an
            ' empty list, so callers must check for Nothing.
            Return _outrasNotasRepositorio.ObterOutrasNotasItensNumeroSerie(codigoLancamento, codigoMaterial, codigoItem)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Exclui o item passado por referência
    ''' </summary>
    ''' <param name="codigoLancamento">Passe o código de lançamento</param>
    ''' <param name="codigoItem">Passe o código do item. Passe uma string vazio se não souber o item, para que todos os itens sejam removidos</param>
    ''' <param name="codigoProduto">Passe o código do produto. Passe uma string vazio se não souber o produto, para que todos os produtos sejam removidos.
    ''' Irá excluir apenas se der match com o produto</param>
    Private Sub ExcluirItem(codigoLancamento As String, codigoItem As String, codigoProduto As String)

        Try

            ' Exceptions are reported, not rethrown, so the caller continues as if the removal had
            ' finished.
            _outrasNotasRepositorio.RemoverItemOutrasNotas(codigoLancamento, codigoItem, codigoProduto)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                       "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub ExcluirItensNumeroSerie(codigoLancamento As String, codigoItem As String, codigoProduto As String)

        Try

            ' Takes the same filters as ExcluirItem but removes only the serial-number rows.
            _outrasNotasRepositorio.RemoverItensNumeroSerieOutrasNotas(codigoLancamento,
                                                                       codigoItem,
                                                                       codigoProduto)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                       "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Function GerarParcelasValidandoContasAPagarContasAReceberNoTipoDocumento() As Boolean

        Dim tipoDocumento = _outrasNotasRepositorio.BuscarTipoDocumento(CInt(frm_Outras_Notas.txt_TipoDoc.Text))

        ' Payments are regenerated only for operation 2 with receivables enabled, or operation 1
        ' with payables enabled; any other combination leaves them as they are.
        If (tipoDocumento.CodigoOperacao = 2 AndAlso tipoDocumento.GerarFinanceiroContasReceber) Or
           (tipoDocumento.CodigoOperacao = 1 AndAlso tipoDocumento.GerarFinanceiroContasPagar) Then

            ' Recalculation runs before generation, and each step builds its own payment service
            ' for the note number in ed_Nota.
            RecalcularPagamentos()
            GerarPagamentoAutomaticamente()

        End If


    End Function

    Private Sub GerarPagamentoAutomaticamente()

        Try

            ' The service is kept in the field _lancamentoServico, with origin OUTROS_ENTRADAS and
            ' type Pagar, and creates the payment before splitting it into installments.
            _lancamentoServico = New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OUTROS_ENTRADAS, TipoPagamento.Pagar, CInt(ed_Nota.Text))
            _lancamentoServico.GerarPagamentoAutomaticamente(False, Nothing)
            _lancamentoServico.GerarParcelasAutomaticamente()

        Catch ex As Mivorio.Empresarial.Entities.Excecoes.ValorMinimoPermitidoParcelaExcecao
            ' When an installment falls below the minimum value, payments already recorded for
            ' this note under OUTROS_ENTRADAS are removed before the error is shown; if the note
            ' is not found, this removal is skipped.
            Dim numeroNota = _buscarOutrasNotasServico.BuscarOutrasNotas(CLng(ed_Nota.Text))
            If numeroNota IsNot Nothing Then _faturamentoRepositorio.RemoverPagamentos(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OUTROS_ENTRADAS, numeroNota.Codigo)
            Procedures.Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
            Name, Nothing)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine &
            "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name,
            Name, Nothing)

        End Try

    End Sub

    Private Sub RecalcularPagamentos()


        ' A local instance that is separate from the _lancamentoServico field, despite its
        ' underscore name.
        Dim _pagamentoServico As _
                New Mivorio.Empresarial.Negocios.Faturamento.PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OUTROS_ENTRADAS, TipoPagamento.Pagar, CInt(ed_Nota.Text))
        _pagamentoServico.RecalcularPagamentos()

    End Sub

    Private Sub AtualizarObservacaoLojasFranca()


        ' Runs only when a lot is filled in; filial, empresa, produto, lote and nota are all
        ' converted with CInt, so non-numeric text throws.
        If Not String.IsNullOrEmpty(txt_Lote.Text) Then

            Dim total As String = New Mivorio.Empresarial.Negocios.Faturamento.ItemLancamentoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia _
                                                    ).RetornarObservacaoTalroLixOutrasNotas(CInt(Codigo_Filial),
                                                             CInt(Codigo_Empresa),
                                                             CInt(txt_Produto.Text),
                                                             CInt(txt_Lote.Text),
                                                             CInt(ed_Nota.Text)).Trim

            ' An empty result after trimming leaves the stored observation untouched.
            If total <> "" Then
                AtualizarObservacaoNota(total)
            End If
        End If
    End Sub

    Private Sub AtualizarObservacaoNota(observacao As String)

        frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
        ' DoEvents lets the status label repaint before the update blocks on the shared CnBanco
        ' connection.
        Application.DoEvents()

        Dim cn As ADODB.Connection = CnBanco

        ' ADODB binds the "?" placeholders by position, so the parameters must be appended in the
        ' order observation, nota, item.
        Dim Sql = "UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET DS_INFO_ADICIONAL_NFE = ? WHERE CD_NOTA = ? AND CD_ITEM = ?"

        ' The text is trimmed and then cut to 500 characters, which matches the 500 size of the
        ' observation parameter.
        Dim observacaoGravar As String = If(Len(observacao.Trim) > 500, observacao.Trim.Substring(0, 500), observacao.Trim)

        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = cn
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        cmd.CommandText = Sql
        cmd.Parameters.Append(cmd.CreateParameter("observacao", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 500, observacaoGravar))
        cmd.Parameters.Append(cmd.CreateParameter("nota", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 50, ed_Nota.Text))
        cmd.Parameters.Append(cmd.CreateParameter("item", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 50, ed_Item.Text))

        cmd.Execute()

    End Sub

    ''' <summary>
    ''' Builds the query text only; BuscarPorQuery runs it in ValidarAliquotaSenar.
    ''' </summary>
    Private Function BuscarAliquotaSenar() As String

        Dim parametros As New Text.StringBuilder

        parametros.AppendLine("SELECT TBL_ENTIDADES.AL_SENAR as aliquotaSenarEntidade,")
        parametros.AppendLine(vbTab & "   TBL_IMPOSTOS.AL_SENAR as aliquotaSenarConfiguracaoImpostos,")
        parametros.AppendLine(vbTab & "   TBL_CME.X_SENAR as calculaSenar")
        parametros.AppendLine("FROM TBL_NOTAS_EMITIDAS")
        parametros.AppendLine("INNER JOIN TBL_ENTIDADES ON  TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_EMITIDAS.CD_ENTIDADE")
        parametros.AppendLine("INNER JOIN TBL_IMPOSTOS ON TBL_IMPOSTOS.CD_EMPRESA = TBL_NOTAS_EMITIDAS.CD_EMPRESA ")
        parametros.AppendLine("INNER JOIN TBL_CME ON TBL_CME.CD_EMPRESA = TBL_NOTAS_EMITIDAS.CD_EMPRESA ")
        ' Both codes pass through CLng and are formatted with the invariant culture, so
        ' non-numeric text throws and only integers appear in the WHERE clause.
        parametros.AppendLine(String.Format(Globalization.CultureInfo.InvariantCulture,
                                            "WHERE CD_NOTA = {0} AND CD_CME = {1}",
                                            CLng(frm_Outras_Notas.txt_Codigo.Text),
                                            CLng(txt_CME.Text)))

        Return parametros.ToString

    End Function

    Private Sub ValidarAliquotaSenar()

        Dim sql As String = BuscarAliquotaSenar()
        Dim objAliquotaSenar = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(sql.ToString)

        ' The rate is set only when a row exists and X_SENAR is true; otherwise txtAliquotaSenar
        ' keeps its previous value.
        If Not IsNothing(objAliquotaSenar) AndAlso Not IsNothing(objAliquotaSenar.calculaSenar) AndAlso CBool(objAliquotaSenar.calculaSenar) = True Then
            ' A positive entity rate wins over the tax configuration; for example, entity 0 and
            ' configuration 1.5 give 1.5.
            If objAliquotaSenar.aliquotaSenarEntidade > 0 Then

                txtAliquotaSenar.Text = objAliquotaSenar.aliquotaSenarEntidade
            Else

                txtAliquotaSenar.Text = objAliquotaSenar.aliquotaSenarConfiguracaoImpostos

            End If
        End If

    End Sub
    Private Function CalcularValorSenar(aliquotaSenar As Decimal, valorTotalItem As Decimal) As Decimal

        ' A zero or negative rate yields 0 instead of a negative amount.
        If aliquotaSenar <= 0 Then Return 0

        ' The rate is a percentage; for example, a total of 1000 at 1.5 gives 15.
        Return (valorTotalItem * aliquotaSenar) / 100

    End Function


End Class
