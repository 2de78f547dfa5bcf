' Routines of the service-order form that reset it for a new record, clean up and format its
' numeric boxes, look up a currency quote, work out service withholding rates and product ICMS
' rates, and reload the order totals from TBL_ORDEM_SERVICO. Formata_Campos is the shared
' normaliser: Novo, Get_Cotacao_Moeda and Carrega_Totais_NF call it after writing to the boxes, so
' it must accept whatever text they leave. Get_Aliquota_Impostos reports its results through the
' form-level Aliquota_INSS, Aliquota_IRRF and Aliquota_CSLL instead of a return value. Routines
' with a Try block pass exceptions to Trata_Erros with the method name rather than rethrowing.
Option Explicit On

Imports ADODB

Imports Mivorio.Empresarial.Bibliotecas.Repository

Imports Mivorio.Empresarial.Bibliotecas.Repository.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Entities.Operacoes
Imports Mivorio.Empresarial.Entities.Repositorios
Imports Mivorio.Empresarial.Repositorio.Repositorio
Imports Mivorio.Empresarial.UI.UserControls
Imports Mivorio.OrdemServico.Design.ViewModels
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Nfe.Enumeradores
Imports MivorioEmpresarial.DTO.Dados.Pdv


Imports MivorioEmpresarial.Pedido.Regras

Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

#Region "Declaração"

#End Region

#Region "Rotinas Especificas"
    ''' <summary>
    ''' Comando 0 is the interactive path that may offer to save first, and Comando 2 closes the
    ''' main recordset before the reset. Any other value goes straight to the reset steps that
    ''' follow.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' A record whose status box reads "7" is never offered for saving before the
                ' reset.
                If Not ed_Status.Text = "7" Then

                    ' With the New button disabled the whole reset is abandoned, and no field is
                    ' touched.
                    If btn_Novo.Enabled = False Then Exit Sub

                    ' A disabled Edit button is taken to mean an edit is under way, so the user
                    ' may save it through Gravar(0) before the fields are reset.
                    If btn_Editar.Enabled = False Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                            Gravar(0)

                        End If

                    End If

                End If

            End If

            If Comando = 2 Then

                ' The check on State is needed because ADO raises an error when Close is called on
                ' a recordset that is already closed.
                If TbOrdem_Servico.State = ADODB.ObjectStateEnum.adStateOpen Then TbOrdem_Servico.Close()

            End If

            Call Type_Cast(Me)

            ' Formata_Campos runs after the reset, so any numeric box left non-numeric becomes 0
            ' and the quote box becomes 1.
            Call Formata_Campos()
            Call Controla_Botoes(1)
            Call Busca_Forma_Carteira_Padrao()

            ' A fresh Moeda object keeps the previous record's currency from carrying into the new
            ' one.
            MoedaCliente = New Financeiro.Moedas.Moeda()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' This works in two passes. The first puts a number into every box that fails IsNumeric, and
    ''' the second reformats them all. The order matters because CDbl and Convert.ToInt32 in the
    ''' second pass would throw on non-numeric text.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(ed_NrItens.Text) Then ed_NrItens.Text = 0

            If Not IsNumeric(ed_VlTotalNF.Text) Then ed_VlTotalNF.Text = 0
            If Not IsNumeric(txt_Quilometragem.Text) Then txt_Quilometragem.Text = 0
            If Not IsNumeric(txt_VlDesconto.Text) Then txt_VlDesconto.Text = 0
            If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0
            If Not IsNumeric(ed_VlDesconto_Itens.Text) Then ed_VlDesconto_Itens.Text = 0
            If Not IsNumeric(ed_VlDesconto_Servicos.Text) Then ed_VlDesconto_Servicos.Text = 0
            If Not IsNumeric(ed_VlProdutos.Text) Then ed_VlProdutos.Text = 0
            If Not IsNumeric(ed_VlServicos.Text) Then ed_VlServicos.Text = 0

            If Not IsNumeric(txt_VlFrete_NF.Text) Then txt_VlFrete_NF.Text = 0
            If Not IsNumeric(txtValorFreteFOB.Text) Then txtValorFreteFOB.Text = 0


            If Not IsNumeric(txt_Nr_Atracacao.Text) Then txt_Nr_Atracacao.Text = 0
            If Not IsNumeric(txt_Berco.Text) Then txt_Berco.Text = 0
            If Not IsNumeric(txt_LOA.Text) Then txt_LOA.Text = 0

            If Not IsNumeric(txt_IMO.Text) Then txt_IMO.Text = 0
            If Not IsNumeric(txt_Carregado.Text) Then txt_Carregado.Text = 0
            If Not IsNumeric(txt_Descarregado.Text) Then txt_Descarregado.Text = 0

            ' The quote defaults to 1 rather than 0, so an amount multiplied by it keeps its
            ' value.
            If Not IsNumeric(txt_VlCotacao.Text) Then txt_VlCotacao.Text = 1

            ' The Standard named format gives two decimals with group separators. For example,
            ' 1234.5 shows as 1,234.50 under an en-US culture.
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            ed_VlServicos.Text = Format(ed_VlServicos.Text, "Standard")
            ed_VlDesconto_Itens.Text = Format(ed_VlDesconto_Itens.Text, "Standard")
            ed_VlDesconto_Servicos.Text = Format(ed_VlDesconto_Servicos.Text, "Standard")
            ' The format "#0" rounds the mileage to a whole number, so 12345.6 becomes 12346.
            txt_Quilometragem.Text = Format(CDbl(txt_Quilometragem.Text), "#0")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            ed_VlTotalNF.Text = Format(ed_VlTotalNF.Text, "Standard")
            txt_VlFrete_NF.Text = Format(txt_VlFrete_NF.Text, "Standard")
            txtValorFreteFOB.Text = Format(txtValorFreteFOB.Text, "Standard")
            ' These pad with zeros to fixed widths: five digits for the berthing number (42 gives
            ' 00042), two for the berth (7 gives 07) and ten for the IMO (9123456 gives
            ' 0009123456).
            txt_Nr_Atracacao.Text = String.Format("{0:00000}", If(Not String.IsNullOrEmpty(txt_Nr_Atracacao.Text), Convert.ToInt32(txt_Nr_Atracacao.Text), 0))
            txt_Berco.Text = String.Format("{0:00}", If(Not String.IsNullOrEmpty(txt_Berco.Text), Convert.ToInt32(txt_Berco.Text), 0))
            txt_LOA.Text = Format(txt_LOA.Text, "Standard")
            txt_IMO.Text = String.Format("{0:0000000000}", If(Not String.IsNullOrEmpty(txt_IMO.Text), Convert.ToInt32(txt_IMO.Text), 0))
            ' Loaded and unloaded amounts keep three decimals, so 12.5 shows as 12.500.
            txt_Carregado.Text = FormatNumber(CDbl(txt_Carregado.Text), 3)
            txt_Descarregado.Text = FormatNumber(CDbl(txt_Descarregado.Text), 3)
            ' The quote keeps four decimals, so 5.1 shows as 5.1000.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")


            ' The flag is read again on every formatting pass, so the typed-client box always
            ' follows its value at the last call.
            If X_Cliente_Obrigatorio = True Then

                txt_Cliente_Digitado.Enabled = False

            Else

                txt_Cliente_Digitado.Enabled = True

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub
    ''' <summary>
    ''' Both guards return without touching the quote, so an invalid currency code or date leaves
    ''' the previous value in place.
    ''' </summary>
    Private Sub Get_Cotacao_Moeda()

        Try

            If Not IsNumeric(txt_Moeda.Text) Then Exit Sub
            If Not IsDate(txt_DtEmissao.Text) Then Exit Sub

            ' Formatting first makes sure the boxes hold numbers before the lookup.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Cotação da Moeda."
            Application.DoEvents()

            ' The count and the read keep only VL_COTACAO > 0. TOP 1 with DT_COTACAO DESC takes the
            ' latest positive quote. The emission date only gates this call and is not part of the
            ' query.
            If Busca_Count("TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text & " ") > 0 Then

                txt_VlCotacao.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "VL_COTACAO", "TBL_FINANCEIRO_MOEDAS_COTACAO", "VL_COTACAO > 0 AND CD_MOEDA = " & txt_Moeda.Text, "TOP 1 VL_COTACAO", " ORDER BY DT_COTACAO DESC ")

            Else

                ' With no positive quote on record for the currency, the quote falls back to 1,
                ' the same neutral value Formata_Campos uses.
                txt_VlCotacao.Text = 1

            End If

            ' This second formatting pass gives the value just read its four-decimal format.
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub
    ''' <summary>
    ''' Returns True when the products value is zero or negative. The text box is compared with a
    ''' number through implicit conversion. If that throws, the error goes to Trata_Erros and the
    ''' function returns its default False.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean

        Try

            If ed_VlProdutos.Text <= 0 Then

                Verifica_Itens = True

            Else

                Verifica_Itens = False

            End If

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Function
    ''' <summary>
    ''' The CME flags decide which of INSS, IRRF and CSLL apply. The company's TBL_IMPOSTOS row
    ''' gives the base rates. For INSS and IRRF, a positive rate in the service's material settings
    ''' replaces the company rate.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos(Cd_CME As String, Cd_Servico As String)

        Dim TbGeral_CME As New ADODB.Recordset
        Dim TbGeral_Impostos As New ADODB.Recordset

        Try

            Dim X_INSS As Boolean = False
            Dim X_IRRF As Boolean = False
            Dim X_CSSL As Boolean = False

            ' The rates are reset first, so values from an earlier call never survive a missing
            ' CME or company row.
            Aliquota_INSS = 0
            Aliquota_IRRF = 0
            Aliquota_CSLL = 0

            Dim Selecao As String

            With TbGeral_CME
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Selecao = "SELECT X_CSLL, X_INSS, X_IRRF " & _
                          "FROM DBO.TBL_CME " & _
                          "WHERE CD_CME = " & Cd_CME

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeral_CME, Selecao)

                Selecao = String.Empty

                If .RecordCount > 0 Then

                    X_INSS = .Fields("X_INSS").Value
                    X_CSSL = .Fields("X_CSLL").Value
                    X_IRRF = .Fields("X_IRRF").Value

                Else

                    ' A CME code with no row turns every flag off, which later yields zero for all
                    ' three rates.
                    X_INSS = False
                    X_IRRF = False
                    X_CSSL = False

                End If

                .Close()

                TbGeral_CME = Nothing
            End With

            With TbGeral_Impostos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Selecao = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO " & _
                                  "FROM DBO.TBL_IMPOSTOS " & _
                                  "WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbGeral_Impostos, Selecao)

                Selecao = String.Empty

                If .RecordCount > 0 Then


                    Dim DSet As New DataSet

                    ' The service settings are fetched once and shared by the INSS and IRRF
                    ' overrides.
                    DSet = Get_Configuracoes_Materiais_Servicos(Cd_Servico)


                    If X_INSS = False Then
                        Aliquota_INSS = 0
                    Else

                        ' Example: the company INSS is 11 and the service PR_INSS is 3.5, giving
                        ' 3.5; a service PR_INSS of 0 leaves 11.
                        Aliquota_INSS = .Fields("PR_INSS_SERVICO").Value

                        If DSet.Tables.Count > 0 AndAlso DSet.Tables(0).Rows.Count > 0 Then

                            ' An empty PR_INSS keeps the company rate. PR_IRRF below behaves the
                            ' same way.
                            If IsNumeric(DSet.Tables(0).Rows(0)("PR_INSS").ToString()) AndAlso CDbl(DSet.Tables(0).Rows(0)("PR_INSS").ToString()) > 0 Then

                                Aliquota_INSS = DSet.Tables(0).Rows(0)("PR_INSS").ToString()

                            End If

                        End If

                    End If
                    If X_IRRF = False Then
                        Aliquota_IRRF = 0
                    Else

                        Aliquota_IRRF = .Fields("PR_IRRF_SERVICO").Value

                        If DSet.Tables.Count > 0 AndAlso DSet.Tables(0).Rows.Count > 0 Then

                            If IsNumeric(DSet.Tables(0).Rows(0)("PR_IRRF").ToString()) AndAlso CDbl(DSet.Tables(0).Rows(0)("PR_IRRF").ToString()) > 0 Then

                                Aliquota_IRRF = DSet.Tables(0).Rows(0)("PR_IRRF").ToString()

                            End If

                        End If

                    End If

                    If X_CSSL = False Then
                        Aliquota_CSLL = 0
                    Else
                        ' CSLL has no per-service override, so it always comes from the company
                        ' row when its flag is set.
                        Aliquota_CSLL = .Fields("PR_CSSL_SERVICO").Value
                    End If

                Else

                    ' Without a company row all three rates are zero, whatever the CME flags say.
                    Aliquota_CSLL = 0
                    Aliquota_INSS = 0
                    Aliquota_IRRF = 0

                End If

                .Close()
                TbGeral_Impostos = Nothing
            End With

        Catch Ex As Exception

            ' On failure both recordsets go through Fechar_Recordset before the error is reported.
            Fechar_Recordset(TbGeral_CME)
            Fechar_Recordset(TbGeral_Impostos)

            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub
    ''' <summary>
    ''' Returns an ICMS rate for the product as text. The Aliquota_ICMS argument is the caller's own
    ''' rate, which is kept when positive in the branch where Verifica_UF_Filial_Entidade is false.
    ''' Otherwise the rate comes from the material or from order views keyed by lbl_Cod.
    ''' </summary>
    Private Function Get_Aliquota_ICMS(Cod_Produto As String, Aliquota_ICMS As String) As String

        Try

            Dim Ie_Isento_Entidade As Long = 0

            Application.DoEvents()

            'Caso não seja definida aliquota de ICMS dentro da empresa, será buscada aliquita de acordo com o ICMS Dentro/Fora do estado.

            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_IE", "TBL_ENTIDADES", "CD_ENTIDADE = " & CInt(txt_Cliente.Text), "", "") = "ISENTO" Then

                Ie_Isento_Entidade = 0

            Else

                Ie_Isento_Entidade = 1

            End If

            If Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Cliente.Text) Then

                Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO_UF", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Produto, "", "")

                ' OrElse stops the numeric comparison from running on non-numeric text. A missing
                ' or non-positive material rate falls back to the order views.
                If Not IsNumeric(Aliquota_ICMS) OrElse Aliquota_ICMS <= 0 Then


                    If Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Cliente.Text) Then

                        Application.DoEvents()
                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO", "CD_ORDEM = " & lbl_Cod.Text, "", "")

                    Else

                        If Ie_Isento_Entidade = 1 Then

                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & lbl_Cod.Text, "", "")

                        Else

                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & lbl_Cod.Text, "", "")

                        End If

                    End If

                End If

            Else

                ' In this branch the material's AL_ICMS_DENTRO_UF is not read. Only a caller rate
                ' of zero or less sends the lookup to the views.
                If Aliquota_ICMS <= 0 Then

                    If Verifica_UF_Filial_Entidade(Codigo_Filial, txt_Cliente.Text) Then

                        Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_FILIAL_ORDEM_SERVICO", "CD_ORDEM = " & lbl_Cod.Text, "", "")

                    Else

                        ' Example: a client with an IE number gets the view's AL_ICMS_FORA, while
                        ' a client marked ISENTO gets AL_ICMS_DENTRO from the same client view.
                        If Ie_Isento_Entidade = 1 Then

                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_FORA", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & lbl_Cod.Text, "", "")

                        Else

                            Aliquota_ICMS = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "AL_ICMS_DENTRO", "SEL_PESQUISA_UF_CLIENTE_ORDEM_SERVICO", "CD_ORDEM = " & lbl_Cod.Text, "", "")

                        End If

                    End If

                End If

            End If

            ' A lookup that returns non-numeric text gives a rate of 0, so callers always receive
            ' a number.
            If Not IsNumeric(Aliquota_ICMS) Then Aliquota_ICMS = 0

            Get_Aliquota_ICMS = Aliquota_ICMS

        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            ' On error the function returns whatever Aliquota_ICMS held last, which is either the
            ' caller's value or a partial lookup result.
            Get_Aliquota_ICMS = Aliquota_ICMS

        End Try

    End Function
    ''' <summary>
    ''' Reads the totals row of the current order (lbl_Cod) and copies it into the total boxes. It
    ''' then calls Formata_Campos so the values take their display formats.
    ''' </summary>
    Private Sub Carrega_Totais_NF()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Selecao As String
            Dim Vl_Liq_NF As String

            ' The recordset is closed first so Abrir_RecordSet can open it again with the new
            ' query.
            With TbOrdem_Servico_Total
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
            End With

            ' ISNULL turns missing amounts into 0, so the subtractions below never meet a DBNull.
            Selecao = "SELECT ISNULL(NR_ITENS,0) AS NR_ITENS, ISNULL(VL_FRETE, 0) AS VL_FRETE, ISNULL(VL_DESCONTO, 0) AS VL_DESCONTO, ISNULL(VL_PRODUTOS,0) AS VL_PRODUTOS, ISNULL(VL_DESCONTO_ITEM, 0) AS VL_DESCONTO_ITEM, " & _
                                "ISNULL(VL_DESCONTO_SERVICOS, 0) AS VL_DESCONTO_SERVICOS, ISNULL(VL_SERVICOS,0) AS VL_SERVICOS, ISNULL(VL_TOTAL,0) AS VL_TOTAL " & _
                                "FROM DBO.TBL_ORDEM_SERVICO " & _
                                "WHERE (CD_ORDEM = " & lbl_Cod.Text & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbOrdem_Servico_Total, Selecao)

            Selecao = String.Empty

            With TbOrdem_Servico_Total
                .Requery()

                Vl_Liq_NF = .Fields("VL_TOTAL").Value - (.Fields("VL_DESCONTO").Value + .Fields("VL_DESCONTO_ITEM").Value + .Fields("VL_DESCONTO_SERVICOS").Value)
                ' The item discount is also kept in the form-level Vl_Desconto_Itens, not only in
                ' its box.
                Vl_Desconto_Itens = .Fields("VL_DESCONTO_ITEM").Value

                ed_VlProdutos.Text = .Fields("VL_PRODUTOS").Value
                ed_VlServicos.Text = .Fields("VL_SERVICOS").Value
                ed_VlDesconto_Itens.Text = .Fields("VL_DESCONTO_ITEM").Value
                ed_VlDesconto_Servicos.Text = .Fields("VL_DESCONTO_SERVICOS").Value

                ' Net total is VL_TOTAL less all three discounts. For example, 1000 − 50 − 30 − 20
                ' gives 900.
                ed_VlTotalNF.Text = .Fields("VL_TOTAL").Value - .Fields("VL_DESCONTO").Value - .Fields("VL_DESCONTO_ITEM").Value - .Fields("VL_DESCONTO_SERVICOS").Value
                ed_NrItens.Text = .Fields("NR_ITENS").Value
            End With

            Call Formata_Campos()

            Loading_Fim(False)
        Catch Ex As Exception

            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    ''' <summary>
    ''' Reads the NFC-e billing mode linked to the status in txt_Status_Situacao. Unparsable text
    ''' becomes status 0, and ProdutosServicos is passed as the fallback value.
    ''' </summary>
    Private Function ObterFormaFaturamentoNfce() As FormaFaturamentoNfce
        Return retornarValorConsulta(Of FormaFaturamentoNfce)(String.Format("SELECT NR_TIPO_FATURAMENTO_NFCE FROM TBL_STATUS_ORDEM_SERVICO WHERE CD_STATUS = {0}", ToInteger(txt_Status_Situacao.Text, 0)), FormaFaturamentoNfce.ProdutosServicos, False)
    End Function

    ''' <summary>
    ''' Looks up the coupon number of the PDV record whose CD_DAV_OS equals this order's code, with
    ''' 0 passed as the fallback.
    ''' </summary>
    Private Function ObterNumeroCupomFiscalOrdemServicoImportadaPdv() As Int32
        Return retornarValorConsulta(Of Int32)(String.Format("SELECT NR_CUPOM_FISCAL FROM TBL_PDV WHERE CD_DAV_OS = {0}", ToInteger(Me.txt_Codigo.Text, 0)), 0, False)
    End Function



#End Region


End Class
