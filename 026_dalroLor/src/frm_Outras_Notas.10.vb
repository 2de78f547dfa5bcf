' Cleans up and formats the numeric text boxes on the other-notes form, then recalculates the
' invoice total shown in ed_VlTotalNF. Fields are first reset to 0 when they are not numeric, and
' only then converted with CDbl and Format, so the conversions do not fail on blank or free text.
' The total is built in stages. It starts from a base that depends on the IPI-credit and import
' flags, then adds form-level import tax totals, may be replaced by the stored note value for
' foreign entities, and finally gets AFRMM and FCP amounts added. Status text on frm_Principal
' marks the start and the successful end of the work.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas

Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites the Text of many controls in place and recomputes ed_VlTotalNF, reading form-level
    ''' state (X_Credito_IPI, X_Nota_Importacao, Cod_Tipo_Empresa, the Vl_*_Total_NF values) and
    ''' several database lookups keyed by txt_Codigo and lbl_Cod.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' Lets the status label repaint before the lookups below block the UI thread.
            Application.DoEvents()

            ' Pr_Cota_Capital is form state rather than a control, but it gets the same
            ' non-numeric-to-zero rule.
            If IsNumeric(Pr_Cota_Capital) = False Then Pr_Cota_Capital = 0

            ' Each field that will be passed to CDbl or Format is forced to 0 when blank or
            ' non-numeric, so the conversions below cannot throw on user text. ed_VlTotalNF is
            ' included because CDbl reads it again once the total is computed.
            If IsNumeric(txt_QtdeVolumes.Text) = False Then txt_QtdeVolumes.Text = 0
            If IsNumeric(txt_NrPeso_Bruto.Text) = False Then txt_NrPeso_Bruto.Text = 0
            If IsNumeric(txt_NrPeso_Liquido.Text) = False Then txt_NrPeso_Liquido.Text = 0

            If IsNumeric(txt_VlFrete_Conhecimento.Text) = False Then txt_VlFrete_Conhecimento.Text = 0
            If IsNumeric(txt_VlFrete_FOB.Text) = False Then txt_VlFrete_FOB.Text = 0
            If IsNumeric(ed_NrPeso_Destino.Text) = False Then ed_NrPeso_Destino.Text = 0
            If IsNumeric(txt_VlFrete_NF.Text) = False Then txt_VlFrete_NF.Text = 0
            If IsNumeric(txt_VlOutras.Text) = False Then txt_VlOutras.Text = 0
            If IsNumeric(txt_VlDesconto.Text) = False Then txt_VlDesconto.Text = 0
            If IsNumeric(txt_VlSeguro.Text) = False Then txt_VlSeguro.Text = 0
            If IsNumeric(txt_VlAdicionalUnitario.Text) = False Then txt_VlAdicionalUnitario.Text = 0
            If IsNumeric(ed_NrItens.Text) = False Then ed_NrItens.Text = 0

            If IsNumeric(ed_VlBase_ICMS.Text) = False Then ed_VlBase_ICMS.Text = 0
            If IsNumeric(ed_VlBase_ICMS_Subst.Text) = False Then ed_VlBase_ICMS_Subst.Text = 0
            If IsNumeric(ed_VlFunrural.Text) = False Then ed_VlFunrural.Text = 0
            If IsNumeric(ed_VlRoyaltie.Text) = False Then ed_VlRoyaltie.Text = 0
            If IsNumeric(ed_VlICMS.Text) = False Then ed_VlICMS.Text = 0

            If IsNumeric(ed_VlICMS_Subst.Text) = False Then ed_VlICMS_Subst.Text = 0
            If IsNumeric(ed_VlIPI.Text) = False Then ed_VlIPI.Text = 0

            If IsNumeric(ed_VlTotalFUST.Text) = False Then ed_VlTotalFUST.Text = 0
            If IsNumeric(ed_VlTotalFunttel.Text) = False Then ed_VlTotalFunttel.Text = 0

            If IsNumeric(ed_VlProdutos.Text) = False Then ed_VlProdutos.Text = 0
            If IsNumeric(ed_VlTotalNF.Text) = False Then ed_VlTotalNF.Text = 0
            If IsNumeric(ed_VlTotal_Descontos.Text) = False Then ed_VlTotal_Descontos.Text = 0

            If IsNumeric(ed_ValorBasePIS.Text) = False Then ed_ValorBasePIS.Text = 0
            If IsNumeric(ed_ValorPIS.Text) = False Then ed_ValorPIS.Text = 0
            If IsNumeric(ed_ValorBaseCOFINS.Text) = False Then ed_ValorBaseCOFINS.Text = 0
            If IsNumeric(ed_ValorCOFINS.Text) = False Then ed_ValorCOFINS.Text = 0
            If IsNumeric(txtVlFcpSt.Text) = False Then txtVlFcpSt.Text = 0
            If IsNumeric(ed_txtValorSenar.Text) = False Then ed_txtValorSenar.Text = 0

            If IsNumeric(ed_ValorBaseImpostoSeletivo.Text) = False Then ed_ValorBaseImpostoSeletivo.Text = 0
            If IsNumeric(ed_ValorImpostoSeletivo.Text) = False Then ed_ValorImpostoSeletivo.Text = 0
            If IsNumeric(ed_ValorBaseIbsCbs.Text) = False Then ed_ValorBaseIbsCbs.Text = 0
            If IsNumeric(ed_ValorIbsMunicipal.Text) = False Then ed_ValorIbsMunicipal.Text = 0
            If IsNumeric(ed_ValorIbsEstadual.Text) = False Then ed_ValorIbsEstadual.Text = 0
            If IsNumeric(ed_ValorCbs.Text) = False Then ed_ValorCbs.Text = 0

            ' Volumes and weights use grouping with three decimals, so 1234.5 is shown as
            ' 1,234.500 under a culture that uses comma grouping.
            txt_QtdeVolumes.Text = Format(CDbl(txt_QtdeVolumes.Text), "#,###0.000")
            txt_NrPeso_Bruto.Text = Format(CDbl(txt_NrPeso_Bruto.Text), "#,###0.000")
            txt_NrPeso_Liquido.Text = Format(CDbl(txt_NrPeso_Liquido.Text), "#,###0.000")

            ' Monetary and tax fields use VB's "Standard" named format. ed_NrItens and
            ' ed_VlTotalNF are left out here; ed_VlTotalNF is formatted at the end after it is
            ' recalculated.
            txt_VlFrete_Conhecimento.Text = Format(txt_VlFrete_Conhecimento.Text, "Standard")
            ed_NrPeso_Destino.Text = Format(ed_NrPeso_Destino.Text, "Standard")
            txt_VlFrete_NF.Text = Format(txt_VlFrete_NF.Text, "Standard")
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_VlSeguro.Text = Format(txt_VlSeguro.Text, "Standard")
            txt_VlFrete_FOB.Text = Format(txt_VlFrete_FOB.Text, "Standard")
            txt_VlAdicionalUnitario.Text = Format(txt_VlAdicionalUnitario.Text, "Standard")

            ed_VlBase_ICMS.Text = Format(ed_VlBase_ICMS.Text, "Standard")
            ed_VlBase_ICMS_Subst.Text = Format(ed_VlBase_ICMS_Subst.Text, "Standard")
            ed_VlFunrural.Text = Format(ed_VlFunrural.Text, "Standard")
            ed_VlRoyaltie.Text = Format(ed_VlRoyaltie.Text, "Standard")
            ed_VlICMS.Text = Format(ed_VlICMS.Text, "Standard")

            ed_VlICMS_Subst.Text = Format(ed_VlICMS_Subst.Text, "Standard")
            ed_VlIPI.Text = Format(ed_VlIPI.Text, "Standard")
            ed_VlTotalFUST.Text = Format(ed_VlTotalFUST.Text, "Standard")
            ed_VlTotalFunttel.Text = Format(ed_VlTotalFunttel.Text, "Standard")

            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            ed_VlTotal_Descontos.Text = Format(ed_VlTotal_Descontos.Text, "Standard")

            ed_ValorBasePIS.Text = Format(ed_ValorBasePIS.Text, "Standard")
            ed_ValorPIS.Text = Format(ed_ValorPIS.Text, "Standard")
            ed_ValorBaseCOFINS.Text = Format(ed_ValorBaseCOFINS.Text, "Standard")
            ed_ValorCOFINS.Text = Format(ed_ValorCOFINS.Text, "Standard")

            txtVlFcpSt.Text = Format(txtVlFcpSt.Text, "Standard")
            ed_txtValorSenar.Text = Format(ed_txtValorSenar.Text, "Standard")

            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")

            ' A base total is computed only when IPI is not credited and a note code is shown;
            ' otherwise the base is 0.
            If X_Credito_IPI = False AndAlso Not String.IsNullOrWhiteSpace(lbl_Cod.Text) Then
                If X_Nota_Importacao = False Then
                    ' The header desonerated ICMS is subtracted and the part of it already inside
                    ' the item subtotal is added back. Example: products 1000 + IPI 100 + ICMS ST
                    ' 50 + freight 20 + other 10 + insurance 5 − discounts 30 − desonerated 40 +
                    ' 15 in subtotal = 1130.
                    Dim valorTotalIcmsDesonerado As Double =
                                retornarValorConsulta(Of Double)(
                                    $"SELECT VL_ICMS_DESONERADO FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {Val(txt_Codigo.Text)}",
                                    0, False)

                    Dim somaICMSDesoneradoNoSubtotal As Decimal =
                                _buscarOutrasNotasServico.BuscarValorDeSomaICMSDesoneradoNoTotalDaNota(
                                                                                            Convert.ToInt32(txt_Codigo.Text))
                    ed_VlTotalNF.Text = CDbl(ed_VlProdutos.Text) + CDbl(ed_VlIPI.Text) +
                                        CDbl(ed_VlICMS_Subst.Text) + CDbl(txt_VlFrete_NF.Text) +
                                        CDbl(txt_VlOutras.Text) + CDbl(txt_VlSeguro.Text) -
                                        CDbl(ed_VlTotal_Descontos.Text) - valorTotalIcmsDesonerado + Convert.ToDouble(somaICMSDesoneradoNoSubtotal)
                Else
                    ' For import notes the base is the stored Valor of the OutrasNotasEmitidas
                    ' record whose Codigo equals lbl_Cod, minus insurance.
                    ed_VlTotalNF.Text = CDbl(_contexto.BuscarTodosRegistros(Of Tabelas.OutrasNotasEmitidas).Where(Function(x) x.Codigo = CDbl(lbl_Cod.Text)).FirstOrDefault.Valor) -
                                        CDbl(txt_VlSeguro.Text)
                End If
            Else
                ' With IPI credit or no note code, the base is 0, but the later additions still
                ' apply to it.
                ed_VlTotalNF.Text = 0
            End If

            ' Non-import notes then add the form-level ICMS, II, PIS, COFINS and other-additions
            ' totals.
            If X_Nota_Importacao = False Then
                If Cod_Tipo_Empresa <> 10 OrElse lbl_Operacao.Text = "SAÍDA" Then
                    ed_VlTotalNF.Text = CDbl(ed_VlTotalNF.Text) + CDbl(Vl_ICMS_Total_NF) +
                                        CDbl(Vl_II_Total_NF) + CDbl(Vl_Pis_Total_NF) +
                                        CDbl(Vl_Cofins_Total_NF) + CDbl(Vl_Outras_Adicoes)
                Else
                    ed_VlTotalNF.Text = CDbl(ed_VlTotalNF.Text) + CDbl(Vl_ICMS_Total_NF) +
                                        CDbl(Vl_II_Total_NF) + CDbl(Vl_Pis_Total_NF) +
                                        CDbl(Vl_Cofins_Total_NF) + CDbl(Vl_Outras_Adicoes) -
                                        CDbl(ed_VlICMS_Subst.Text)
                End If
            End If

            ' The item-level FCP ST sum is held here and added only in the final formatting step.
            Dim somaFCPST As Double =
                        retornarValorConsulta(Of Double)(
                            $"SELECT SUM(VL_FCP_ST) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {Val(txt_Codigo.Text)}",
                            0, False)

            ' An empty note code is sent as 0; ValorTotalFcp from this result is also added at the
            ' very end.
            Dim consultaValorTotalIcmsItens As Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas.DadosIcmsItens =
                _faturamentoRepositorio.RetornarValorTotalIcmsItens(
                    If(String.IsNullOrEmpty(txt_Codigo.Text), 0, txt_Codigo.Text))

            If txt_Entidade.Text <> "" Then
                ' Only entities whose city UF is "EX" and who have a non-empty CPF/CNPJ reach the
                ' origin check below.
                If BuscaDadosCidadeEntidade(txt_Entidade.Text, Me).Fields("DS_UF").Value = "EX" Then
                    If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES",
                           " CD_ENTIDADE = " & Val(txt_Entidade.Text),
                           "", "").Length > 0 Then

                        ' "AndAlso" short-circuits. The CPF/CNPJ lookup and Substring only run
                        ' when the origin is 2. A stripped document shorter than 11 characters
                        ' makes Substring throw.
                        If retornarValorConsulta(Of Integer)(
                            $"SELECT CD_ORIGEM_DADOS FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {Val(txt_Codigo.Text)}",
                            0, False) = 2 AndAlso
                            Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES",
                               " CD_ENTIDADE = " & Val(txt_Entidade.Text),
                               "", "").ToString().Replace("/", "").Replace(".", "").Replace("-", "").Substring(0,
                                                                                                               11) =
                            "00000000000" Then
                            ' When origin is 2 and the document starts with eleven zeros,
                            ' everything computed so far is discarded and replaced by the stored
                            ' note Valor. Only the AFRMM and FCP additions below are then applied
                            ' on top.
                            ed_VlTotalNF.Text = CDbl(_contexto.BuscarTodosRegistros(Of Tabelas.OutrasNotasEmitidas) _
                                                    .Where(Function(x) x.Codigo = CDbl(lbl_Cod.Text)).FirstOrDefault.Valor)
                        End If
                    End If
                End If
            End If

            'AFRMM
            If IsNumeric(lbl_Cod.Text) Then
                ' The boolean result decides whether the AFRMM amount from the import declaration
                ' items is added.
                Dim possuiAfrmm As Boolean = _buscaOutrasNotasServico.SomarAfrmmTotalNotaFiscal(lbl_Cod.Text)
                If possuiAfrmm = True Then
                    Dim declaracaoImportacaoItens = _buscaOutrasNotasServico.BuscarDeclaracaoImportacaoItens(lbl_Cod.Text)
                    With ed_VlTotalNF
                        ' VB's + on a String and a Double adds numerically, so the formatted total
                        ' is parsed, increased and written back. A Nothing declaration or value
                        ' adds 0 through ?. and If.
                        .Text += CDbl(If(declaracaoImportacaoItens?.ValorAdicionalFreteRenovacaoMarinha, 0D))
                    End With
                End If
            End If
            'AFRMM

            ed_VlTotalNF.Text = Format(CDbl(ed_VlTotalNF.Text) + somaFCPST + CDbl(consultaValorTotalIcmsItens.ValorTotalFcp),
                                       "Standard")

            ' The status is reset only on success; after an exception the "Aguarde..." text stays.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' The error is reported with the current method name and this form's name appended,
            ' and the fields keep whatever values were written before the failure.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try

    End Sub

End Class
