' Prepares and refreshes a service order form: resetting it for a new record, normalising its
' numeric text boxes, and looking up the currency rate, the ICMS rate, the service tax rates and
' the order totals from the database. Novo, Get_Cotacao_Moeda and Carrega_Totais_NF all end by
' calling Formata_Campos, so the amount boxes are numeric and formatted after each of them runs.
' Get_Aliquota_Impostos writes the form-level Aliquota_INSS, Aliquota_IRRF and Aliquota_CSLL
' values. Carrega_Totais_NF reopens the shared TbOrdem_Servico_Total recordset for the code in
' lbl_Cod. Every Try block reports errors through Trata_Erros along with the current method's
' name.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Font
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports ADODB
Imports MRG.Controls.UI
Imports SummaryDataGrid
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios.Extensions

Partial Public Class frm_Ordem_Servico_Simplificado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando 0 may first offer to save the current record, and Comando 2 closes TbOrdem_Servico;
    ''' any other value goes straight to the reset steps (Type_Cast, Formata_Campos,
    ''' Controla_Botoes(1), Busca_Forma_Carteira_Padrao).
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status bar repaint before the work below holds the UI thread.
            Application.DoEvents()

            If Comando = 0 Then
                If ed_Status.Text <> "7" Then
                    If btn_Novo.Enabled = False Then Exit Sub
                    ' The save prompt appears only when btn_Editar is disabled and the status is
                    ' not "7"; answering No moves on to the reset without calling Gravar.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbOrdem_Servico.State = ObjectStateEnum.adStateOpen Then TbOrdem_Servico.Close()
            End If

            Type_Cast(Me)

            Formata_Campos()
            Controla_Botoes(1)
            Busca_Forma_Carteira_Padrao()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts a numeric default into any box whose text is not numeric before formatting, so the CDbl
    ''' calls further down cannot fail on empty or typed text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(ed_NrItens.Text) = False Then ed_NrItens.Text = 0
            If IsNumeric(ed_VlTotalNF.Text) = False Then ed_VlTotalNF.Text = 0
            If IsNumeric(txt_Quilometragem.Text) = False Then txt_Quilometragem.Text = 0
            If IsNumeric(ed_VlDesconto_Itens.Text) = False Then ed_VlDesconto_Itens.Text = 0
            If IsNumeric(ed_VlDesconto_Servicos.Text) = False Then ed_VlDesconto_Servicos.Text = 0
            If IsNumeric(ed_VlProdutos.Text) = False Then ed_VlProdutos.Text = 0
            If IsNumeric(ed_VlServicos.Text) = False Then ed_VlServicos.Text = 0
            If IsNumeric(txt_VlDesconto.Text) = False Then txt_VlDesconto.Text = 0
            If IsNumeric(txt_PrDesconto.Text) = False Then txt_PrDesconto.Text = 0
            ' The rate defaults to 1, not 0, which matches the value Get_Cotacao_Moeda uses when
            ' no rate exists.
            If IsNumeric(txt_VlCotacao.Text) = False Then txt_VlCotacao.Text = 1

            ' "Standard" formats with digit grouping and two decimals under the current culture,
            ' so a blank box becomes 0 and then shows as 0 with two decimal places.
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")
            ed_VlDesconto_Itens.Text = Format(ed_VlDesconto_Itens.Text, "Standard")
            ed_VlDesconto_Servicos.Text = Format(ed_VlDesconto_Servicos.Text, "Standard")
            ' "#0" drops the decimals with rounding, for example 1234.7 becomes "1235".
            txt_Quilometragem.Text = Format(CDbl(txt_Quilometragem.Text), "#0")
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")

            ' The rate keeps four decimals, for example 5.2 becomes 5.2000 (shown with the
            ' culture's separators).
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")

            ' When a registered client is required, the free-text client box is locked.
            If X_Cliente_Obrigatorio = True Then
                txt_Cliente_Digitado.Enabled = False
            Else
                txt_Cliente_Digitado.Enabled = True
            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Needs a numeric currency code and a valid emission date to run. The date only gates the
    ''' lookup: the rate taken is the newest positive one by DT_COTACAO, whatever date is typed.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()
        Try

            If IsNumeric(txt_Moeda.Text) = False Then Exit Sub
            If IsDate(txt_DtEmissao.Text) = False Then Exit Sub
            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()

            ' The count and the lookup skip zero rates. If the result is not numeric, the
            ' Formata_Campos call below turns it into 1.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " + txt_Moeda.Text + " ") > 0 Then
                ' TOP 1 together with ORDER BY DT_COTACAO DESC picks the latest rate. The currency
                ' code is concatenated into the filter, which the IsNumeric check above limits to
                ' numeric text.
                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " + txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")
            Else
                txt_VlCotacao.Text = 1
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a rate as text. When Verifica_UF_Filial_Entidade is True it first reads the
    ''' material's AL_ICMS_DENTRO_UF. Otherwise it keeps the rate passed in. A missing or
    ''' non-positive rate then falls back to a per-order view. If txt_Cliente is not numeric, CInt
    ''' throws and the catch returns the incoming Aliquota_ICMS.
    ''' </summary>
    Private Function Get_Aliquota_ICMS(Cod_Produto As String, Aliquota_ICMS As String) As String

        Try

            Dim Contribuinte_Icms As Long

            Contribuinte_Icms = 0
            Application.DoEvents()

            'RETORNA 0 - CONTRIBUINTE TBL_ENTIDADES.NR_IE = ISENTO
            'RETORNA 1 - NAO CONTRIBUINTE TBL_ENTIDADES.NR_IE <> ISENTO

            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & ToInteger(txt_Cliente.Text, 0), "", "") = "ISENTO" Then
                Contribuinte_Icms = 0
            Else
                Contribuinte_Icms = 1
            End If

            If Verifica_UF_Filial_Entidade(CInt(Codigo_Filial), CInt(txt_Cliente.Text)) = True Then

                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & ToInteger(Cod_Produto, 0), "", "")

                If Not IsNumeric(Aliquota_ICMS) OrElse CDbl(Aliquota_ICMS) <= 0 Then
                    ' If this call gives the same answer as the outer one, this branch always
                    ' reads AL_ICMS_DENTRO from the branch-UF view.
                    If Verifica_UF_Filial_Entidade(CInt(Codigo_Filial), CInt(txt_Cliente.Text)) = True Then
                        Application.DoEvents()
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO", "CD_ORDEM = " & ToInteger(lbl_Cod.Text, 0), "", "")
                    ElseIf Contribuinte_Icms = 1 Then
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & ToInteger(lbl_Cod.Text, 0), "", "")
                    Else
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & ToInteger(lbl_Cod.Text, 0), "", "")
                    End If
                End If
            Else
                ' A passed-in value that is not numeric makes CDbl throw here. Example: passed
                ' "0", Verifica False, NR_IE "ISENTO": the flag is 0, so AL_ICMS_DENTRO is read
                ' from the client-UF view.
                If CDbl(Aliquota_ICMS) <= 0 Then
                    If Verifica_UF_Filial_Entidade(CInt(Codigo_Filial), CInt(txt_Cliente.Text)) = True Then
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO", "CD_ORDEM = " & ToInteger(lbl_Cod.Text, 0), "", "")
                    ElseIf Contribuinte_Icms = 1 Then
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & ToInteger(lbl_Cod.Text, 0), "", "")
                    Else
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & ToInteger(lbl_Cod.Text, 0), "", "")
                    End If
                End If
            End If

            ' Whatever the branch, a blank or non-numeric result is returned as 0.
            If IsNumeric(Aliquota_ICMS) = False Then Aliquota_ICMS = 0
            Get_Aliquota_ICMS = Aliquota_ICMS

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
            Get_Aliquota_ICMS = Aliquota_ICMS
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the products total is zero or negative. If the box holds non-numeric text,
    ''' CDbl throws and the function returns its default, False, after the error is reported.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean

        Try

            If CDbl(ed_VlProdutos.Text) <= 0 Then
                Verifica_Itens = True
            Else
                Verifica_Itens = False
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Sets the three form-level rates for a CME and service pair. TBL_CME flags decide which taxes
    ''' apply, TBL_IMPOSTOS supplies the company rates, and the service settings may override INSS
    ''' and IRRF. CSLL has no override.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos(Cd_CME As String, Cd_Servico As String)

        Dim Rst_CME As New ADODB.Recordset
        Dim TbAliq_Imp As Recordset = Nothing

        Try
            Dim X_INSS As Boolean = False
            Dim X_IRRF As Boolean = False
            Dim X_CSLL As Boolean = False

            ' Zeroing first means a failure before the end leaves zero, or partly set, rates
            ' instead of those from an earlier call.
            Aliquota_INSS = 0
            Aliquota_IRRF = 0
            Aliquota_CSLL = 0

            Dim SQL As String
            With Rst_CME
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT X_CSLL, X_INSS, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = " & ToInteger(Cd_CME, 0)
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst_CME, SQL)

            SQL = String.Empty

            If Rst_CME.RecordCount > 0 Then

                ' The flag values are assigned straight to Booleans, so a database null here
                ' raises an error and lands in the catch.
                X_INSS = Rst_CME.Fields("X_INSS").Value
                X_CSLL = Rst_CME.Fields("X_CSLL").Value
                X_IRRF = Rst_CME.Fields("X_IRRF").Value

            Else

                X_INSS = False
                X_IRRF = False
                X_CSLL = False

            End If

            Rst_CME.Close()
            Rst_CME = Nothing

            TbAliq_Imp = New Recordset
            With TbAliq_Imp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Only the first TBL_IMPOSTOS row for the company is read.
            SQL = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbAliq_Imp, SQL)

            SQL = String.Empty
            If TbAliq_Imp.RecordCount > 0 Then


                Dim Ds_Usuario_Restricao As New DataSet
                Ds_Usuario_Restricao = Get_Configuracoes_Materiais_Servicos(Cd_Servico)

                If X_INSS = False Then
                    Aliquota_INSS = 0
                Else
                    Aliquota_INSS = TbAliq_Imp.Fields("PR_INSS_SERVICO").Value
                    'ENTRE NO INSS DO CADASTRO DO SERVICO
                    If Ds_Usuario_Restricao.Tables.Count > 0 Then
                        If Ds_Usuario_Restricao.Tables(0).Rows.Count > 0 Then
                            ' The string is compared with 0 through implicit numeric conversion.
                            ' Example: company INSS 11 and service PR_INSS "3.5" gives 3.5, while
                            ' a service value of "0" or blank keeps 11.
                            If IsNumeric(Ds_Usuario_Restricao.Tables(0).Rows(0)("PR_INSS").ToString) AndAlso Ds_Usuario_Restricao.Tables(0).Rows(0)("PR_INSS").ToString > 0 Then
                                Aliquota_INSS = Ds_Usuario_Restricao.Tables(0).Rows(0)("PR_INSS").ToString
                            End If
                        End If
                    End If
                End If

                If X_IRRF = False Then
                    Aliquota_IRRF = 0
                Else
                    Aliquota_IRRF = TbAliq_Imp.Fields("PR_IRRF_SERVICO").Value
                    'ENTRE NO IRRF DO CADASTRO DO SERVICO
                    If Ds_Usuario_Restricao.Tables.Count > 0 Then
                        If Ds_Usuario_Restricao.Tables(0).Rows.Count > 0 Then
                            If IsNumeric(Ds_Usuario_Restricao.Tables(0).Rows(0)("PR_IRRF").ToString) AndAlso Ds_Usuario_Restricao.Tables(0).Rows(0)("PR_IRRF").ToString > 0 Then
                                Aliquota_IRRF = Ds_Usuario_Restricao.Tables(0).Rows(0)("PR_IRRF").ToString
                            End If
                        End If
                    End If
                End If
                ' CSLL comes from the company column PR_CSSL_SERVICO, named here as it is in the
                ' table.
                If X_CSLL = False Then Aliquota_CSLL = 0 Else Aliquota_CSLL = TbAliq_Imp.Fields("PR_CSSL_SERVICO").Value
            Else
                Aliquota_CSLL = 0
                Aliquota_INSS = 0
                Aliquota_IRRF = 0
            End If

            TbAliq_Imp.Close()
            TbAliq_Imp = Nothing

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        Finally
            Fechar_Recordset(Rst_CME)
            Fechar_Recordset(TbAliq_Imp)
        End Try

    End Sub

    ''' <summary>
    ''' Reopens TbOrdem_Servico_Total for the order in lbl_Cod and copies the stored totals into the
    ''' boxes. ISNULL turns missing header amounts into 0, so the subtraction below never meets a
    ''' null. If no row matches the code, reading Fields raises an error that goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Totais_NF()

        Try
            Dim SQL As String

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbOrdem_Servico_Total
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' The LEFT JOINs keep the header row even when the order has no services or
                ' manoeuvres. The GROUP BY over every header column collapses the joined rows back
                ' to one row per order.
                SQL = String.Format("SELECT TBL_ORDEM_SERVICO.CD_ORDEM,
                                   ISNULL(NR_ITENS,0) AS NR_ITENS,
                                   ISNULL(VL_FRETE, 0) AS VL_FRETE,
                            	   ISNULL(TBL_ORDEM_SERVICO.VL_DESCONTO, 0) AS VL_DESCONTO,
                            	   ISNULL(VL_PRODUTOS,0) AS VL_PRODUTOS,
                            	   ISNULL(VL_DESCONTO_ITEM, 0) AS VL_DESCONTO_ITEM,
                            	   ISNULL(VL_SERVICOS,0) AS VL_SERVICOS,
                            	   ISNULL(VL_DESCONTO_SERVICOS, 0) AS VL_DESCONTO_SERVICOS,
                            	   SUM(SEL_ORDEM_SERVICO_SERVICOS.VL_DESCONTO) + SUM(TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.VL_DESCONTO) AS VL_DESCONTO_SERVICO,
                            	   ISNULL(TBL_ORDEM_SERVICO.VL_TOTAL,0) AS VL_TOTAL
                            FROM DBO.TBL_ORDEM_SERVICO
                            Left JOIN SEL_ORDEM_SERVICO_SERVICOS on SEL_ORDEM_SERVICO_SERVICOS.CD_ORDEM = TBL_ORDEM_SERVICO.CD_ORDEM
                            Left JOIN TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS on TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_ORDEM = TBL_ORDEM_SERVICO.CD_ORDEM
                            WHERE (TBL_ORDEM_SERVICO.CD_ORDEM = {0})
                            GROUP BY TBL_ORDEM_SERVICO.CD_ORDEM,
                                     NR_ITENS,
                            		 VL_FRETE,
                            	     TBL_ORDEM_SERVICO.VL_DESCONTO,
                            	     VL_PRODUTOS,
                            	     VL_DESCONTO_ITEM,
                            	     VL_SERVICOS,
                            	     VL_DESCONTO_SERVICOS,
                            	     TBL_ORDEM_SERVICO.VL_TOTAL", ToInteger(lbl_Cod.Text, 0))


                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbOrdem_Servico_Total, SQL)
                SQL = String.Empty

            End With

            With TbOrdem_Servico_Total
                .Requery()

                ' Vl_Desconto_Itens keeps a numeric copy of the item discount beside the text
                ' shown in the box.
                Vl_Desconto_Itens = .Fields("VL_DESCONTO_ITEM").Value
                ed_VlProdutos.Text = .Fields("VL_PRODUTOS").Value
                ed_VlServicos.Text = .Fields("VL_SERVICOS").Value
                ed_VlDesconto_Itens.Text = .Fields("VL_DESCONTO_ITEM").Value
                ed_VlDesconto_Servicos.Text = .Fields("VL_DESCONTO_SERVICOS").Value
                'TOTAL DA NOTA FISCAL - VL_TOTAL - VL_DESCONTO - VL_DESCONTO_ITEM - VL_DESCONTO_SERVICOS
                ed_VlTotalNF.Text = .Fields("VL_TOTAL").Value - .Fields("VL_DESCONTO").Value - .Fields("VL_DESCONTO_ITEM").Value - .Fields("VL_DESCONTO_SERVICOS").Value
                ed_NrItens.Text = .Fields("NR_ITENS").Value
            End With

            ' Formats the raw database values just written into the boxes.
            Formata_Campos()
            Loading_Fim(False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the NFC-e billing mode set for the status code in txt_Status_Situacao.
    ''' FormaFaturamentoNfce.ProdutosServicos is given to retornarValorConsulta as its default
    ''' argument.
    ''' </summary>
    Private Function ObterFormaFaturamentoNfce() As FormaFaturamentoNfce

        Dim formaFaturamento = retornarValorConsulta(Of FormaFaturamentoNfce)(
            $"SELECT NR_TIPO_FATURAMENTO_NFCE FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {ToInteger(txt_Status_Situacao.Text, 0)}",
            FormaFaturamentoNfce.ProdutosServicos,
            False
        )

        Return formaFaturamento

    End Function

    ''' <summary>
    ''' Looks up the PDV coupon number linked to the order through CD_DAV_OS, keyed by txt_Codigo
    ''' rather than lbl_Cod. Text that is not an integer is turned into code 0 by ToInteger, which
    ''' is given 0 as its fallback.
    ''' </summary>
    Private Function ObterNumeroCupomFiscalOrdemServicoImportadaPdv() As Integer

        Dim numeroCupom = retornarValorConsulta(Of Integer)(
            $"SELECT NR_CUPOM_FISCAL FROM TBL_PDV WHERE CD_DAV_OS = {ToInteger(txt_Codigo.Text, 0)}",
            0,
            False
        )

        Return numeroCupom

    End Function

End Class
