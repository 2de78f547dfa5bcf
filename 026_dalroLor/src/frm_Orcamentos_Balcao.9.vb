' The form's code here cleans and formats its numeric fields, tests whether there is a positive
' products total, and loads the INSS, IRRF and CSLL rates that apply to a service. Formata_Campos
' first replaces unparseable text with a default and then rewrites each field in a fixed display
' format, showing its progress in the main form's status bar. Get_Aliquota_Impostos reads per-CME
' flags, then the company's rates, and lets the service's own configuration override the INSS and
' IRRF rates. It stores the results in the form-level fields Aliquota_INSS, Aliquota_IRRF and
' Aliquota_CSLL. Every method sends exceptions to Trata_Erros instead of rethrowing them.
Imports Mivorio.Empresarial.Negocios.Metadados.Homologadas
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios.Metadados
Imports AutoMapper
Imports Orcamentos.Metadados
Imports Mivorio.Empresarial.Integracoes.ApiPE
Imports Mivorio.Empresarial.Design.Utilitarios.Enumeradores

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Works in two passes: every field or variable is first forced to a numeric value, so the CDbl
    ''' and Format calls in the second pass get numbers to work on.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint with the waiting text before the rest of the
            ' work runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()

            ' IsNumeric returns a Boolean, and False compares equal to 0, so the test is true for
            ' text such as "" or "abc", which becomes "0".
            If IsNumeric(lbl_NrAltura.Text) = 0 Then lbl_NrAltura.Text = 0
            If IsNumeric(lbl_NrLargura.Text) = 0 Then lbl_NrLargura.Text = 0
            If IsNumeric(lbl_NrMetro_Quadrado.Text) = 0 Then lbl_NrMetro_Quadrado.Text = 0
            If IsNumeric(lbl_NrMetro_Quadrado_Calculado.Text) = 0 Then lbl_NrMetro_Quadrado_Calculado.Text = 0
            ' Form-level variables, not only controls, get the same reset;
            ' Pr_Maximo_Desconto_Usuario and Vl_Unitario_Condicao_Especial below are handled the
            ' same way.
            If IsNumeric(Nr_Metro_Quadrado_Minimo_Produto) = 0 Then Nr_Metro_Quadrado_Minimo_Produto = 0
            If IsNumeric(txt_VlFrete.Text) = 0 Then txt_VlFrete.Text = 0
            If IsNumeric(txt_VlCusto.Text) = 0 Then txt_VlCusto.Text = 0
            If IsNumeric(txt_PrComissao.Text) = 0 Then txt_PrComissao.Text = 0
            If IsNumeric(ed_NrItens.Text) = 0 Then ed_NrItens.Text = 0
            If IsNumeric(ed_VlTotalNF.Text) = 0 Then ed_VlTotalNF.Text = 0
            If IsNumeric(ed_VlProdutos.Text) = 0 Then ed_VlProdutos.Text = 0
            If IsNumeric(ed_VlTotalNF.Text) = 0 Then ed_VlTotalNF.Text = 0
            If IsNumeric(txt_VlOutras.Text) = 0 Then txt_VlOutras.Text = 0
            If IsNumeric(txt_VlDesconto.Text) = 0 Then txt_VlDesconto.Text = 0
            If IsNumeric(edVlFcpSt.Text) = 0 Then edVlFcpSt.Text = 0
            If IsNumeric(ed_VlTotal_Media_Lucro.Text) = 0 Then ed_VlTotal_Media_Lucro.Text = 0
            If IsNumeric(ed_VlTotal_Media_Margem.Text) = 0 Then ed_VlTotal_Media_Margem.Text = 0
            If IsNumeric(ed_PrTotal_Media_Margem.Text) = 0 Then ed_PrTotal_Media_Margem.Text = 0
            ' Quantity defaults to 1 rather than 0. The next line also turns a numeric zero such
            ' as "0,000" into 1, because the string is converted to a number for the comparison,
            ' so quantity is never left at zero.
            If IsNumeric(txt_NrQuantidade.Text) = 0 Then txt_NrQuantidade.Text = 1
            If txt_NrQuantidade.Text = 0 Then txt_NrQuantidade.Text = 1
            If IsNumeric(txt_VlUnitario.Text) = 0 Then txt_VlUnitario.Text = 0
            If IsNumeric(ed_VlIPI.Text) = 0 Then ed_VlIPI.Text = 0
            If IsNumeric(ed_VlServicos.Text) = 0 Then ed_VlServicos.Text = 0
            If IsNumeric(txt_PrDesconto.Text) = 0 Then txt_PrDesconto.Text = 0
            If IsNumeric(Pr_Maximo_Desconto_Usuario) = 0 Then Pr_Maximo_Desconto_Usuario = 0
            If IsNumeric(txt_PrDesconto_Item.Text) = 0 Then txt_PrDesconto_Item.Text = 0
            If IsNumeric(txt_VlDesconto_Item.Text) = 0 Then txt_VlDesconto_Item.Text = 0
            If IsNumeric(ed_VlTotal_Desconto.Text) = 0 Then ed_VlTotal_Desconto.Text = 0
            If IsNumeric(ed_VlICMS_Subst.Text) = 0 Then ed_VlICMS_Subst.Text = 0
            If IsNumeric(ed_VlICMS.Text) = 0 Then ed_VlICMS.Text = 0
            If IsNumeric(ed_VlTotal_Qtde.Text) = 0 Then ed_VlTotal_Qtde.Text = 0
            If IsNumeric(Vl_Unitario_Condicao_Especial) = 0 Then Vl_Unitario_Condicao_Especial = 0
            If IsNumeric(txt_NrPeso_Bruto.Text) = 0 Then txt_NrPeso_Bruto.Text = 0
            If IsNumeric(txt_NrPeso_Liquido.Text) = 0 Then txt_NrPeso_Liquido.Text = 0
            If IsNumeric(txt_NrVolumes.Text) = 0 Then txt_NrVolumes.Text = 0
            If IsNumeric(ed_ValorBaseImpostoSeletivo.Text) = 0 Then ed_ValorBaseImpostoSeletivo.Text = 0
            If IsNumeric(ed_ValorImpostoSeletivo.Text) = 0 Then ed_ValorImpostoSeletivo.Text = 0
            If IsNumeric(ed_ValorBaseIbsCbs.Text) = 0 Then ed_ValorBaseIbsCbs.Text = 0
            If IsNumeric(ed_ValorIbsMunicipal.Text) = 0 Then ed_ValorIbsMunicipal.Text = 0
            If IsNumeric(ed_ValorIbsEstadual.Text) = 0 Then ed_ValorIbsEstadual.Text = 0
            If IsNumeric(ed_ValorCbs.Text) = 0 Then ed_ValorCbs.Text = 0

            ' Numero_Casas_Decimais_Quantidade picks a pattern with that many decimals, for
            ' example case 3 turns 1234.5 into 1,234.500 with the current culture's separators. A
            ' value outside 0 to 7 leaves the text as it is.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' X_Unidade_Inteira overrides the decimal choice above and rounds the quantity to a
            ' whole number.
            If X_Unidade_Inteira Then
                txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                ' If the quantity box has focus, Shift+End is sent so that the text from the caret
                ' to the end is selected after the rewrite.
                If Me.ActiveControl.Name = txt_NrQuantidade.Name Then
                    SendKeys.Send("+{END}")
                End If
            End If

            ' Unit price uses the same 0 to 7 scheme, driven by its own setting
            ' Numero_Casas_Decimais_Vl_Unitario.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select

            ' The named format "Standard" shows thousands separators and two decimals.
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            ed_VlTotal_Qtde.Text = Format(ed_VlTotal_Qtde.Text, "Standard")
            ed_VlTotal_Media_Lucro.Text = Format(ed_VlTotal_Media_Lucro.Text, "Standard")
            ed_VlTotal_Media_Margem.Text = Format(ed_VlTotal_Media_Margem.Text, "Standard")
            ed_PrTotal_Media_Margem.Text = Format(ed_PrTotal_Media_Margem.Text, "Standard")
            ed_VlICMS_Subst.Text = Format(ed_VlICMS_Subst.Text, "Standard")
            ed_VlICMS.Text = Format(ed_VlICMS.Text, "Standard")
            ed_VlTotal_Desconto.Text = Format(ed_VlTotal_Desconto.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            ' These fields were reset in the first pass, so CDbl here gets numeric text.
            txt_VlDesconto_Item.Text = Format(CDbl(txt_VlDesconto_Item.Text), "Standard")
            txt_PrDesconto_Item.Text = Format(CDbl(txt_PrDesconto_Item.Text), "Standard")
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            txt_VlFrete.Text = Format(txt_VlFrete.Text, "Standard")
            ' Cost is shown with five decimals, more precision than the other money fields.
            txt_VlCusto.Text = Format(CDbl(txt_VlCusto.Text), "#,#####0.00000")
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")
            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")

            ' The general discount percentage is fixed at two decimals.
            txt_PrDesconto.Text = Format(CDbl(txt_PrDesconto.Text), "#,##0.00")
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")
            edVlFcpSt.Text = Format(edVlFcpSt.Text, "Standard")
            ed_VlIPI.Text = Format(ed_VlIPI.Text, "Standard")
            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")
            ' Weights use three decimals. Volumes are shown in Standard format.
            txt_NrPeso_Bruto.Text = Format(CDbl(txt_NrPeso_Bruto.Text), "#,###0.000")
            txt_NrPeso_Liquido.Text = Format(CDbl(txt_NrPeso_Liquido.Text), "#,###0.000")
            txt_NrVolumes.Text = Format(CDbl(txt_NrVolumes.Text), "Standard")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

            'ReformaTributária
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ' These tax-reform fields were also reset in the first pass.
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")
            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")

            ' The status is reset only when every step succeeds. After an exception the waiting
            ' text stays in the status bar.
            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The message is passed with the method name found through reflection. The exception
            ' is not rethrown, so the caller carries on.
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the products total is zero or negative, meaning there is no item value
    ''' yet. If the text cannot be converted, Trata_Erros runs and the function returns its default,
    ''' False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            If CDbl(ed_VlProdutos.Text) <= 0 Then
                Verifica_Itens = True
            Else
                Verifica_Itens = False
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' The three rates are reset to 0 first, so a CME without flags or a company without a tax row
    ''' never keeps rates from an earlier call.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos(Cd_CME As String, Cd_Servico As String)
        Try
            Dim X_INSS = False
            Dim X_IRRF = False
            Dim X_CSLL = False

            Aliquota_INSS = 0
            Aliquota_IRRF = 0
            Aliquota_CSLL = 0

            'BUSCO DOS PARAMETROS DO SERVICO
            Dim rs As ADODB.Recordset = New ADODB.RecordsetClass
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Val reads only the leading numeric part of Cd_CME, and CLng makes it an integer.
                ' For example, "12abc" becomes 12 and "" becomes 0, so only a number is placed in
                ' the SQL.
                Dim SQL = "SELECT X_CSLL, X_INSS, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = " & CLng(Val(Cd_CME))

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs, SQL)
                SQL = ""

                ' With no matching CME row, all three flags stay False, and every rate ends at 0.
                If .RecordCount > 0 Then
                    X_INSS = .Fields("X_INSS").Value
                    X_CSLL = .Fields("X_CSLL").Value
                    X_IRRF = .Fields("X_IRRF").Value
                Else
                    X_INSS = False
                    X_IRRF = False
                    X_CSLL = False
                End If

                .Close()
                rs = Nothing
            End With


            Dim rsImp As ADODB.Recordset = New ADODB.RecordsetClass
            With rsImp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' Company rates are read for Codigo_Empresa. These are the defaults that the
                ' service configuration can override.
                Dim SQL = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rsImp, SQL)
                SQL = ""

                If .RecordCount > 0 Then
                    Dim dsConfiguracoesServico As New DataSet
                    ' The service configuration is loaded once and used for both the INSS and the
                    ' IRRF overrides.
                    dsConfiguracoesServico = Funcoes.Get_Configuracoes_Materiais_Servicos(Cd_Servico)

                    If X_INSS = False Then
                        Aliquota_INSS = 0
                    Else
                        ' The company rate applies unless the service's first row has a numeric
                        ' PR_INSS above 0. For example, company 11 with service 0 gives 11, and
                        ' service 3.5 gives 3.5.
                        Aliquota_INSS = rsImp.Fields("PR_INSS_SERVICO").Value

                        If dsConfiguracoesServico.Tables.Count > 0 Then
                            If dsConfiguracoesServico.Tables(0).Rows.Count > 0 Then
                                Dim valorINSS = dsConfiguracoesServico.Tables(0).Rows(0)("PR_INSS").ToString()
                                If (IsNumeric(valorINSS) AndAlso CDbl(valorINSS) > 0) Then
                                    Aliquota_INSS = dsConfiguracoesServico.Tables(0).Rows(0)("PR_INSS").ToString()
                                End If
                            End If
                        End If
                    End If

                    If X_IRRF = False Then
                        Aliquota_IRRF = 0
                    Else
                        ' IRRF follows the same rule as INSS, using the service's PR_IRRF.
                        Aliquota_IRRF = rsImp.Fields("PR_IRRF_SERVICO").Value

                        If dsConfiguracoesServico.Tables.Count > 0 Then
                            If dsConfiguracoesServico.Tables(0).Rows.Count > 0 Then
                                Dim valorIRRF = dsConfiguracoesServico.Tables(0).Rows(0)("PR_IRRF").ToString()
                                If (IsNumeric(valorIRRF) AndAlso CDbl(valorIRRF) > 0) Then
                                    Aliquota_IRRF = dsConfiguracoesServico.Tables(0).Rows(0)("PR_IRRF").ToString()
                                End If
                            End If
                        End If
                    End If

                    ' CSLL has no service override. It uses only the company rate, and only when
                    ' the CME flag is set.
                    If X_CSLL = False Then
                        Aliquota_CSLL = 0
                    Else
                        Aliquota_CSLL = rsImp.Fields("PR_CSSL_SERVICO").Value
                    End If

                Else
                    ' Without a company tax row, all rates are 0 whatever the CME flags say.
                    Aliquota_CSLL = 0
                    Aliquota_INSS = 0
                    Aliquota_IRRF = 0
                End If

                ' The recordset is closed and released before the method leaves, as is done for
                ' the first one.
                .Close()
                rsImp = Nothing
            End With

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
