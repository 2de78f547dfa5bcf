' Loads one client record, chosen by the code in the shared Variaveis.Codigo_Pesquisado, from the
' SEL_CLIENTES view into this form's text boxes, labels and combo boxes. Control runs in one pass:
' check the pending code, open the main recordset, consume the code, leave early when no row comes
' back, then copy the columns onto the controls. Text fields are copied only when the value passes
' IsNumeric, IsDate or IsDBNull, while flag columns become combo indexes directly. Five names the
' view does not supply are then looked up one by one in TBL_ENTIDADES. The method ends by setting
' the enabled and visible state of a few controls, calling Controla_Botoes(4) and writing
' "Pronto." to the main form's status bar, and any exception goes to Trata_Erros.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports System.Globalization
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller must put the client code in Variaveis.Codigo_Pesquisado before calling. Guarded
    ''' fields are only ever written here and never cleared, so a control whose column is null, or
    ''' not numeric or not a date, keeps the text it already had. Each step needs TbClientes to be
    ''' positioned on the row that the query below returns.
    ''' </summary>
    Public Sub Localizar()
        Try
            ' Zero means no search is pending. The method then returns before it touches the
            ' status bar or the recordset. Any non-zero code, negative ones included, goes on to
            ' the query.
            If Variaveis.Codigo_Pesquisado = 0 Then : Exit Sub : End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."

            ' Handles pending window messages, so the new status text is painted before the query
            ' blocks the UI thread. Input the user has already queued is also processed at this
            ' point, before the form is filled.
            Application.DoEvents()
            Loading_Inicia(False)
            With TbClientes
                Dim Sql As String = ""

                ' A State of 1 is ADO's open state. ADO raises an error when Open is called on a
                ' recordset that is already open, so a recordset left open by an earlier load is
                ' closed first.
                If .State = 1 Then : .Close() : End If

                ' The code goes in as a bare number and the filial filter text is appended after
                ' the closing parenthesis. That text must therefore start with its own connector
                ' for the SQL to stay valid. For example, code 152 gives "SELECT * FROM
                ' SEL_CLIENTES WHERE (CD_ENTIDADE = 152)" followed by the filter.
                Sql = String.Format("SELECT * FROM SEL_CLIENTES WHERE (CD_ENTIDADE = {0}) {1}", Variaveis.Codigo_Pesquisado, Funcoes.Get_Filtro_Entidade_Filial(Me))

                ' In ADO's Open, the arguments after Source are ActiveConnection, CursorType and
                ' LockType. The connection is left out, so TbClientes must already have one.
                ' Cursor type 2 is a dynamic cursor and lock type 2 is pessimistic locking.
                .Open(Sql, , 2, 2)

                ' The shared code is consumed only after Open succeeds. A later call without a new
                ' search then stops at the zero guard. If Open throws, this line is skipped and
                ' the code stays pending for the next call.
                Variaveis.Codigo_Pesquisado = 0
                Sql = String.Empty

                ' The test uses <= 0 so that -1 also ends here. ADO returns -1 when it cannot
                ' report a count for the cursor. On this path Controla_Botoes sets the status bar back
                ' to "Pronto.", and X_Localizou is left as it was.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Exit Sub
                Else
                    X_Localizou = True
                End If

                ' In VB, IsNumeric returns False for DBNull, so null numeric columns are skipped
                ' and the control keeps its old text. A number assigned to Text is converted with
                ' the current culture.
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then
                    txt_Codigo.Text = .Fields("CD_ENTIDADE").Value
                End If

                ' The traveller document type comes as a pair: its code is tested with IsNumeric
                ' and its description with IsDBNull. A row can therefore fill one of the two and
                ' not the other.
                If IsNumeric(.Fields("CD_TIPO_DOCUMENTO_VIAJANTE").Value) Then
                    txtTipoDocumentoViajante.Text = .Fields("CD_TIPO_DOCUMENTO_VIAJANTE").Value
                End If

                ' Text columns are guarded only against database null. Any other value is
                ' converted to String on assignment.
                If Not IsDBNull(.Fields("DS_TIPO_DOCUMENTO").Value) Then
                    lblTipoDocumentoViajante.Text = .Fields("DS_TIPO_DOCUMENTO").Value
                End If

                If Not IsDBNull(.Fields("DS_DOCUMENTO_VIAJANTE").Value) Then
                    txtNumeroDocumento.Text = .Fields("DS_DOCUMENTO_VIAJANTE").Value
                End If

                ' The same CD_ENTIDADE value also goes into lbl_Cod, so the code is shown both in
                ' an editable box and in a label.
                If IsNumeric(.Fields("CD_ENTIDADE").Value) Then
                    lbl_Cod.Text = .Fields("CD_ENTIDADE").Value
                End If

                If IsNumeric(.Fields("CD_CIDADE").Value) Then
                    txt_Cidade.Text = .Fields("CD_CIDADE").Value
                End If

                If IsNumeric(.Fields("NR_NUMERO").Value) Then
                    txt_Numero.Text = .Fields("NR_NUMERO").Value
                End If

                If IsNumeric(.Fields("CD_REGIAO").Value) Then
                    txt_Regiao.Text = .Fields("CD_REGIAO").Value
                End If

                If IsNumeric(.Fields("CD_ORIGEM").Value) Then
                    txt_Origem.Text = .Fields("CD_ORIGEM").Value
                End If

                If IsNumeric(.Fields("CD_ATIVIDADE_FEDERAL").Value) Then
                    txt_Atividade.Text = .Fields("CD_ATIVIDADE_FEDERAL").Value
                End If

                If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
                    txt_Vendedor.Text = .Fields("CD_VENDEDOR").Value
                End If

                If IsNumeric(.Fields("CD_VENDEDOR_INDICADOR").Value) Then
                    txt_Vendedor_Indicador_Venda.Text = .Fields("CD_VENDEDOR_INDICADOR").Value
                End If

                If IsNumeric(.Fields("CD_TRANSPORTADOR").Value) Then
                    txt_Transportador.Text = .Fields("CD_TRANSPORTADOR").Value
                End If

                If IsNumeric(.Fields("CD_TRANSPORTADOR_REDESPACHO").Value) Then
                    txt_Transportador_Redespacho.Text = .Fields("CD_TRANSPORTADOR_REDESPACHO").Value
                End If

                If IsNumeric(.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                End If

                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    txt_Forma_Pagamento.Text = .Fields("CD_FORMA_PAGAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) Then
                    txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                End If

                If IsNumeric(.Fields("CD_FRETE").Value) Then
                    txt_Frete.Text = .Fields("CD_FRETE").Value
                End If

                If IsNumeric(.Fields("CD_MOEDA").Value) Then
                    txt_Moeda.Text = .Fields("CD_MOEDA").Value
                End If

                If IsNumeric(.Fields("CD_TIPO_ORCAMENTO").Value) Then
                    txt_Tipo_Orcamento.Text = .Fields("CD_TIPO_ORCAMENTO").Value
                End If

                If IsNumeric(.Fields("CD_CONVENIO").Value) Then
                    txt_Convenio.Text = .Fields("CD_CONVENIO").Value
                End If

                If IsNumeric(.Fields("CD_EMPRESA_CONVENIO").Value) Then
                    txt_Empresa_Convenio.Text = .Fields("CD_EMPRESA_CONVENIO").Value
                End If

                ' IsDate rejects DBNull, so a null date leaves the text box as it was. A date
                ' assigned to Text uses the current culture's short date form, and a value with a
                ' time part other than midnight also shows the time.
                If IsDate(.Fields("DT_LIMITE_CREDITO_CONVENIO").Value) Then
                    txt_DtLimite_Credito.Text = .Fields("DT_LIMITE_CREDITO_CONVENIO").Value
                End If

                ' The money value is shown as the raw number, with no currency format. For
                ' example, 1500.5 appears as "1500,5" under a culture that uses a comma as its
                ' decimal separator.
                If IsNumeric(.Fields("VL_LIMITE_CREDITO_CONVENIO").Value) Then
                    txt_VlLimite_Credito.Text = .Fields("VL_LIMITE_CREDITO_CONVENIO").Value
                End If

                If IsNumeric(.Fields("NR_MELHOR_DIA").Value) Then
                    txt_NrMelhor_Dia.Text = .Fields("NR_MELHOR_DIA").Value
                End If

                If IsNumeric(.Fields("NR_MELHOR_DIA_DA_VIRADA").Value) Then
                    txt_NrDia_Padrao_Virada.Text = .Fields("NR_MELHOR_DIA_DA_VIRADA").Value
                End If

                If IsNumeric(.Fields("NR_SEQUENCIAL").Value) Then
                    txt_NrSequencial.Text = .Fields("NR_SEQUENCIAL").Value
                End If

                If Not IsDBNull(.Fields("NR_REGISTRO_INTERNACIONAL").Value) Then
                    txt_NrRegistro_Internacional.Text = .Fields("NR_REGISTRO_INTERNACIONAL").Value
                End If

                If IsNumeric(.Fields("CD_TIPO").Value) Then
                    txt_Tipo.Text = .Fields("CD_TIPO").Value
                End If

                If IsNumeric(.Fields("CD_CLASSIFICACAO").Value) Then
                    txt_Classificacao.Text = .Fields("CD_CLASSIFICACAO").Value
                End If

                If IsNumeric(.Fields("CD_GRUPO").Value) Then
                    txt_Grupo.Text = .Fields("CD_GRUPO").Value
                End If

                ' The boleto percentages and the rates that follow are copied as stored, so 2.5
                ' shows as "2.5" or "2,5" depending on the machine's culture.
                If IsNumeric(.Fields("PR_MULTA_BOLETO").Value) Then
                    txt_PrMulta.Text = .Fields("PR_MULTA_BOLETO").Value
                End If

                If IsNumeric(.Fields("PR_JUROS_BOLETO").Value) Then
                    txt_PrJuros.Text = .Fields("PR_JUROS_BOLETO").Value
                End If

                If IsNumeric(.Fields("PR_DESC_BOLETO").Value) Then
                    txt_PrDesconto_Boleto.Text = .Fields("PR_DESC_BOLETO").Value
                End If

                If IsNumeric(.Fields("PR_COTA_CAPITAL_FUNRURAL").Value) Then
                    txt_PrCota_Capital_Funrural.Text = .Fields("PR_COTA_CAPITAL_FUNRURAL").Value
                End If

                If IsNumeric(.Fields("NR_DIAS_DESCONTO_BOLETO").Value) Then
                    txt_NrDias_Desconto_Boleto.Text = .Fields("NR_DIAS_DESCONTO_BOLETO").Value
                End If

                If IsNumeric(.Fields("NR_DIAS_PROTESTO").Value) Then
                    txt_NrProtesto.Text = .Fields("NR_DIAS_PROTESTO").Value
                End If

                If IsNumeric(.Fields("NR_DIAS_LIBERAR_VENDAS").Value) Then
                    txt_NrDiasLibera_Venda.Text = .Fields("NR_DIAS_LIBERAR_VENDAS").Value
                End If

                If IsNumeric(.Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value) Then
                    txt_NrDias_Validade_Orcamento.Text = .Fields("NR_DIAS_VALIDADE_ORCAMENTO").Value
                End If

                If IsNumeric(.Fields("NR_PERIODICIDADE_VENDA").Value) Then
                    txt_NrPeriodicidade_Compras.Text = .Fields("NR_PERIODICIDADE_VENDA").Value
                End If

                If IsNumeric(.Fields("PR_COMISSAO_VENDEDOR").Value) Then
                    txt_PrComissaoVendedor.Text = .Fields("PR_COMISSAO_VENDEDOR").Value
                End If

                If IsNumeric(.Fields("AL_FUNRURAL").Value) Then
                    txt_PrFunrural.Text = .Fields("AL_FUNRURAL").Value
                End If

                If IsNumeric(.Fields("AL_SENAR").Value) Then
                    txtAliquotaSenar.Text = .Fields("AL_SENAR").Value
                End If

                If IsNumeric(.Fields("AL_REDUCAO_GOVERNAMENTAL").Value) Then
                    txtAliquotaGovernamental.Text = .Fields("AL_REDUCAO_GOVERNAMENTAL").Value
                End If

                ' The record dates go into labels, not text boxes, so they are displayed but
                ' cannot be edited on the form.
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                If IsDate(.Fields("DT_ANIVERSARIO").Value) Then
                    txt_DtAniversario.Text = .Fields("DT_ANIVERSARIO").Value
                End If

                If IsDate(.Fields("DT_REGISTRO_JUNTA_COMERCIAL").Value) Then
                    txt_DtRegistro_Junta.Text = .Fields("DT_REGISTRO_JUNTA_COMERCIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then
                    txt_Entidade.Text = .Fields("DS_ENTIDADE").Value
                End If

                If Not IsDBNull(.Fields("NR_IE").Value) Then
                    txt_IE.Text = .Fields("NR_IE").Value
                End If

                ' The document number is shown with whatever punctuation is stored. The check near
                ' the end of the method strips that punctuation before counting digits.
                If Not IsDBNull(.Fields("NR_CPFCNPJ").Value) Then
                    txt_NrCNPJ.Text = .Fields("NR_CPFCNPJ").Value
                End If

                If Not IsDBNull(.Fields("DS_FANTASIA").Value) Then
                    txt_Fantasia.Text = .Fields("DS_FANTASIA").Value
                End If

                If Not IsDBNull(.Fields("NR_CEP").Value) Then
                    txt_CEP.Text = .Fields("NR_CEP").Value
                End If

                If Not IsDBNull(.Fields("DS_ENDERECO").Value) Then
                    txt_Endereco.Text = .Fields("DS_ENDERECO").Value
                End If

                If Not IsDBNull(.Fields("NR_CAIXAPOSTAL").Value) Then
                    txt_CxPostal.Text = .Fields("NR_CAIXAPOSTAL").Value
                End If

                If Not IsDBNull(.Fields("DS_COMPLEMENTO").Value) Then
                    txt_Complemento.Text = .Fields("DS_COMPLEMENTO").Value
                End If

                If Not IsDBNull(.Fields("DS_BAIRRO").Value) Then
                    txt_Bairro.Text = .Fields("DS_BAIRRO").Value
                End If

                If Not IsDBNull(.Fields("DS_LETRA").Value) Then
                    txt_Letra.Text = .Fields("DS_LETRA").Value
                End If

                If Not IsDBNull(.Fields("NR_INSCMUNICIPAL").Value) Then
                    txt_InscMunicipal.Text = .Fields("NR_INSCMUNICIPAL").Value
                End If

                If Not IsDBNull(.Fields("NR_IE_SUBSTITUTO").Value) Then
                    txt_IE_Subs_Tributario.Text = .Fields("NR_IE_SUBSTITUTO").Value
                End If

                If Not IsDBNull(.Fields("NR_IE_SUFRAMA").Value) Then
                    txt_Suframa.Text = .Fields("NR_IE_SUFRAMA").Value
                End If

                If Not IsDBNull(.Fields("NR_RG").Value) Then
                    txt_RG.Text = .Fields("NR_RG").Value
                End If

                If Not IsDBNull(.Fields("NR_DDD").Value) Then
                    txt_DDD.Text = .Fields("NR_DDD").Value
                End If

                If Not IsDBNull(.Fields("NR_DDD_FAX").Value) Then
                    txt_DDD_Fax.Text = .Fields("NR_DDD_FAX").Value
                End If

                If Not IsDBNull(.Fields("NR_DDD_CELULAR").Value) Then
                    txt_DDD_Celular.Text = .Fields("NR_DDD_CELULAR").Value
                End If

                If Not IsDBNull(.Fields("NR_TELEFONE").Value) Then
                    txt_Telefone.Text = .Fields("NR_TELEFONE").Value
                End If

                If Not IsDBNull(.Fields("NR_FAX").Value) Then
                    txt_Fax.Text = .Fields("NR_FAX").Value
                End If

                If Not IsDBNull(.Fields("NR_CELULAR").Value) Then
                    txt_Celular.Text = .Fields("NR_CELULAR").Value
                End If

                If Not IsDBNull(.Fields("CD_OPERADORA").Value) Then
                    txt_Operadora_Celular.Text = .Fields("CD_OPERADORA").Value
                End If

                If Not IsDBNull(.Fields("DS_HOME_PAGE").Value) Then
                    txt_Site.Text = .Fields("DS_HOME_PAGE").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL").Value) Then
                    txt_Email.Text = .Fields("DS_EMAIL").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL_NFSE").Value) Then
                    txt_EmailNfse.Text = .Fields("DS_EMAIL_NFSE").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL_CTE").Value) Then
                    txtEmailCte.Text = .Fields("DS_EMAIL_CTE").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL_ORD_COMPRA").Value) Then
                    txt_Email_Ordem_Compra.Text = .Fields("DS_EMAIL_ORD_COMPRA").Value
                End If

                If Not IsDBNull(.Fields("DS_PAI").Value) Then
                    txt_Pai.Text = .Fields("DS_PAI").Value
                End If

                If Not IsDBNull(.Fields("DS_MAE").Value) Then
                    txt_Mae.Text = .Fields("DS_MAE").Value
                End If

                If Not IsDBNull(.Fields("DS_CONJUGUE").Value) Then
                    txt_Conjuge.Text = .Fields("DS_CONJUGUE").Value
                End If

                If Not IsDBNull(.Fields("DS_EMPRESAANT").Value) Then
                    txt_EmpresaTrabalho.Text = .Fields("DS_EMPRESAANT").Value
                End If

                If Not IsDBNull(.Fields("DS_ESCOLARIDADE").Value) Then
                    txt_Escolaridade.Text = .Fields("DS_ESCOLARIDADE").Value
                End If

                If Not IsDBNull(.Fields("DS_NATURALIDADE").Value) Then
                    txt_Naturalidade.Text = .Fields("DS_NATURALIDADE").Value
                End If

                If Not IsDBNull(.Fields("DS_PROFISSAO").Value) Then
                    txt_Profissao.Text = .Fields("DS_PROFISSAO").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS").Value) Then
                    txt_OBS.Text = .Fields("DS_OBS").Value
                End If

                If Not IsDBNull(.Fields("DS_COMENTARIO").Value) Then
                    txt_Comentarios.Text = .Fields("DS_COMENTARIO").Value
                End If

                If Not IsDBNull(.Fields("DS_OBS_NF").Value) Then
                    txt_OBS_NF.Text = .Fields("DS_OBS_NF").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTATO").Value) Then
                    txt_Contato.Text = .Fields("DS_CONTATO").Value
                End If

                If Not IsDBNull(.Fields("NR_IE_PRODUTOR_RURAL").Value) Then
                    txt_IEProdutor_Rural.Text = .Fields("NR_IE_PRODUTOR_RURAL").Value
                End If

                If Not IsDBNull(.Fields("NR_INSCRICAO_JUNTA_COMERCIAL").Value) Then
                    txt_NrRegistro_Junta.Text = .Fields("NR_INSCRICAO_JUNTA_COMERCIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL_BOLETO").Value) Then
                    txt_Email_Boletos.Text = .Fields("DS_EMAIL_BOLETO").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL_PEDIDO").Value) Then
                    txt_Email_Pedidos.Text = .Fields("DS_EMAIL_PEDIDO").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL_ORCAMENTO").Value) Then
                    txt_Email_Orcamentos.Text = .Fields("DS_EMAIL_ORCAMENTO").Value
                End If

                If Not IsDBNull(.Fields("DS_FILIAL_ENTIDADE").Value) Then
                    txt_Filiais.Text = .Fields("DS_FILIAL_ENTIDADE").Value
                End If

                ' Latitude and longitude are converted through Decimal and printed with the
                ' invariant culture, so the decimal mark is always a point. For example, -27.5954
                ' stays "-27.5954" even on a comma-decimal machine, unlike the other numeric
                ' fields above.
                If Not IsDBNull(.Fields("NR_LATITUDE").Value) Then
                    txt_Latitude.Text = CDec(.Fields("NR_LATITUDE").Value).ToString(CultureInfo.InvariantCulture)
                End If

                If Not IsDBNull(.Fields("NR_LONGITUDE").Value) Then
                    txt_Longitude.Text = CDec(.Fields("NR_LONGITUDE").Value).ToString(CultureInfo.InvariantCulture)
                End If

                ' Unlike the guarded fields, this box is overwritten on every load: a null rate
                ' becomes 0, so a previous record's value never lingers here.
                txtPercentualRatFunrural.Text = If(IsDBNull(.Fields("PR_RAT_FUNRURAL").Value), 0, .Fields("PR_RAT_FUNRURAL").Value)

                ' Each flag column becomes a zero-based combo index, so a bit column set to true
                ' gives Convert.ToInt32 = 1, which is the second item. These columns must be
                ' non-null and within the combo's item range. Otherwise the conversion or the
                ' SelectedIndex setter throws, and the catch leaves the remaining controls
                ' unfilled.
                cmb_FaturamentoBloqueado.SelectedIndex = Convert.ToInt32(.Fields("X_FATURAMENTO_BLOQUEADO").Value)
                cmb_Ativo.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                cmb_Produtor.SelectedIndex = Convert.ToInt32(.Fields("X_PRODUTOR_RURAL").Value)
                cmb_ExigeOC.SelectedIndex = Convert.ToInt32(.Fields("X_EXIGE_ORDEM_COMPRA").Value)
                cmb_Vender_Preco_Custo_Medio.SelectedIndex = Convert.ToInt32(.Fields("X_PRECO_VENDA_CUSTO_MEDIO").Value)
                cmb_Retem_ISS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_ISS").Value)
                cmb_Retem_INSS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_INSS").Value)
                cmb_Retem_IRRF.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_IRRF").Value)
                cmb_Retem_PIS.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_PIS").Value)
                cmb_Retem_Cofins.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_COFINS").Value)
                cmb_Retem_CSLL.SelectedIndex = Convert.ToInt32(.Fields("X_RETEM_CSLL").Value)
                cmb_ContruinteICMSRegimeEspecial.SelectedIndex = Convert.ToInt32(.Fields("X_CONTRIBUINTE_REGIME_ESPECIAL").Value)
                cmb_Permite_Gerar_Remessa_Boleto.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITE_GERAR_REMESSA").Value)
                ' The stored indicator number is used directly as the item position, so the
                ' combo's items must be listed in the same order as the stored values, starting at
                ' 0.
                cmb_Indicador_Inscricao_Estadual.SelectedIndex = Convert.ToInt32(.Fields("NR_INDICADOR_INSC_ESTADUAL").Value)
                cmb_Tipo_Cliente_Servico_Comunicacao.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_CLIENTE_SERVICO_COMUNICACAO").Value)
                ' This column alone maps database null to index 0, which selects the first item
                ' instead of throwing as the neighbouring lines would.
                cmbTipoDescontoFunrural.SelectedIndex = Convert.ToInt32(If(IsDBNull(.Fields("CD_TIPO_DESCONTO_FUNRURAL")?.Value), 0, .Fields("CD_TIPO_DESCONTO_FUNRURAL")?.Value))

                cmb_Local_Tomador.SelectedIndex = Convert.ToInt32(.Fields("NR_LOCAL_TOMADOR").Value)
                ' The foreign flag is kept in a form field rather than shown in a control here.
                ' CBool throws on a null value, which would send execution to the catch.
                X_ESTRANGEIRA = CBool(.Fields("X_ESTRANGEIRA").Value)
                ' Tax regime codes are stored from 1 while combo indexes start at 0, hence the
                ' subtraction. For example, a stored 4 selects index 3, which is the case tested
                ' just below.
                cmb_Tributacao.SelectedIndex = CInt(.Fields("CD_TRIBUTACAO").Value - 1)
                cmb_Entidade_Publica.SelectedIndex = CInt(.Fields("X_ENTIDADE_PUBLICA").Value)

                ' Only index 3, that is stored regime 4, shows the link that opens the
                ' consultation site. Every other index hides it, so the link always follows the
                ' record just loaded.
                If cmb_Tributacao.SelectedIndex = 3 Then
                    lkb_Consulta_Site_Simples_Nacional.Visible = True
                Else
                    lkb_Consulta_Site_Simples_Nacional.Visible = False
                End If

                ' The billing address block follows the same rules: numeric codes are guarded with
                ' IsNumeric and text parts with IsDBNull. The billing city name is filled later
                ' from DS_CIDADE_COBRANCA.
                If IsNumeric(.Fields("NR_NUMERO_COBRANCA").Value) Then
                    txt_Numero_Cobranca.Text = .Fields("NR_NUMERO_COBRANCA").Value
                End If

                If IsNumeric(.Fields("CD_CIDADE_COBRANCA").Value) Then
                    txt_Cidade_Cobranca.Text = .Fields("CD_CIDADE_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_COMPLEMENTO_COBRANCA").Value) Then
                    txt_Complemento_Cobranca.Text = .Fields("DS_COMPLEMENTO_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_ENDERECO_COBRANCA").Value) Then
                    txt_Endereco_Cobranca.Text = .Fields("DS_ENDERECO_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("NR_CAIXAPOSTAL_COBRANCA").Value) Then
                    txt_CxPostal_Cobranca.Text = .Fields("NR_CAIXAPOSTAL_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_BAIRRO_COBRANCA").Value) Then
                    txt_Bairro_Cobranca.Text = .Fields("DS_BAIRRO_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("NR_CEP_COBRANCA").Value) Then
                    txt_CEP_Cobranca.Text = .Fields("NR_CEP_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_LETRA_COBRANCA").Value) Then
                    txt_Letra_Cobranca.Text = .Fields("DS_LETRA_COBRANCA").Value
                End If

                ' The delivery address repeats the billing pattern column for column. Its city
                ' description comes from DS_CIDADE_ENTREGA further down.
                If IsNumeric(.Fields("NR_NUMERO_ENTREGA").Value) Then
                    txt_Numero_Entrega.Text = .Fields("NR_NUMERO_ENTREGA").Value
                End If

                If IsNumeric(.Fields("CD_CIDADE_ENTREGA").Value) Then
                    txt_Cidade_Entrega.Text = .Fields("CD_CIDADE_ENTREGA").Value
                End If

                If Not IsDBNull(.Fields("DS_COMPLEMENTO_ENTREGA").Value) Then
                    txt_Complemento_Entrega.Text = .Fields("DS_COMPLEMENTO_ENTREGA").Value
                End If

                If Not IsDBNull(.Fields("DS_ENDERECO_ENTREGA").Value) Then
                    txt_Endereco_Entrega.Text = .Fields("DS_ENDERECO_ENTREGA").Value
                End If

                If Not IsDBNull(.Fields("NR_CAIXAPOSTAL_ENTREGA").Value) Then
                    txt_CxPostal_Entrega.Text = .Fields("NR_CAIXAPOSTAL_ENTREGA").Value
                End If

                If Not IsDBNull(.Fields("DS_BAIRRO_ENTREGA").Value) Then
                    txt_Bairro_Entrega.Text = .Fields("DS_BAIRRO_ENTREGA").Value
                End If

                If Not IsDBNull(.Fields("NR_CEP_ENTREGA").Value) Then
                    txt_CEP_Entrega.Text = .Fields("NR_CEP_ENTREGA").Value
                End If

                If Not IsDBNull(.Fields("DS_LETRA_ENTREGA").Value) Then
                    txt_Letra_Entrega.Text = .Fields("DS_LETRA_ENTREGA").Value
                End If

                ' The work and household details that follow are copied the same way: money values
                ' need IsNumeric, and names, phones and the postal code only need to be non-null.
                If IsNumeric(.Fields("CD_CIDADE_TRABALHO").Value) Then
                    txt_Cidade_Trabalho.Text = .Fields("CD_CIDADE_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("DS_ENDERECO_TRABALHO").Value) Then
                    txt_Endereco_Trabalho.Text = .Fields("DS_ENDERECO_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("NR_DDD_TRABALHO").Value) Then
                    txt_DDD_Trabalho.Text = .Fields("NR_DDD_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("NR_TELEFONE_TRABALHO").Value) Then
                    txt_Telefone_Trabalho.Text = .Fields("NR_TELEFONE_TRABALHO").Value
                End If

                If IsNumeric(.Fields("VL_SALARIO").Value) Then
                    txt_VlSalario.Text = .Fields("VL_SALARIO").Value
                End If

                If IsNumeric(.Fields("VL_RENDA_FAMILIAR").Value) Then
                    txt_VlRenda_Familiar.Text = .Fields("VL_RENDA_FAMILIAR").Value
                End If

                If Not IsDBNull(.Fields("NR_DDD_RESIDENCIAL").Value) Then
                    txt_NrDDD_Residencia.Text = .Fields("NR_DDD_RESIDENCIAL").Value
                End If

                If Not IsDBNull(.Fields("NR_TELEFONE_RESIDENCIAL").Value) Then
                    txt_Telefone_Residencia.Text = .Fields("NR_TELEFONE_RESIDENCIAL").Value
                End If

                If Not IsDBNull(.Fields("DS_CONTATO_FONE").Value) Then
                    txt_Pessoa_Contato.Text = .Fields("DS_CONTATO_FONE").Value
                End If

                If Not IsDBNull(.Fields("DS_EMPREGO_ANTERIOR").Value) Then
                    txt_Emprego_Anterior.Text = .Fields("DS_EMPREGO_ANTERIOR").Value
                End If

                If Not IsDBNull(.Fields("DS_TEMPO_RESIDENCIA").Value) Then
                    txt_Tempo_Residencia.Text = .Fields("DS_TEMPO_RESIDENCIA").Value
                End If

                If Not IsDBNull(.Fields("DS_TIPO_RESIDENCIA").Value) Then
                    txt_Tipo_Residencia.Text = .Fields("DS_TIPO_RESIDENCIA").Value
                End If

                If Not IsDBNull(.Fields("DS_COMPLEMENTO_ENDERECO_TRABALHO").Value) Then
                    txt_Complemento_Trabalho.Text = .Fields("DS_COMPLEMENTO_ENDERECO_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("DS_BAIRRO_TRABALHO").Value) Then
                    txt_Bairro_Trabalho.Text = .Fields("DS_BAIRRO_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("DS_ESTADO_CIVIL").Value) Then
                    txt_Estado_Civil.Text = .Fields("DS_ESTADO_CIVIL").Value
                End If

                If Not IsDBNull(.Fields("NR_CEP_TRABALHO").Value) Then
                    txt_CEP_Trabalho.Text = .Fields("NR_CEP_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("DS_RG_ORGAO_EMISSOR").Value) Then
                    txt_RG_Orgao_Expedidor.Text = .Fields("DS_RG_ORGAO_EMISSOR").Value
                End If

                If Not IsDBNull(.Fields("DS_UF_RG").Value) Then
                    txt_RG_UF.Text = .Fields("DS_UF_RG").Value
                End If

                ' The RG issue date and the other dates in this block need IsDate, so a null or
                ' non-date value leaves the box unchanged.
                If IsDate(.Fields("DT_EMISSAO_RG").Value) Then
                    txt_RG_DtEmissao.Text = .Fields("DT_EMISSAO_RG").Value
                End If

                If IsDate(.Fields("DT_ADMISSAO").Value) Then
                    txt_DtAdmissao.Text = .Fields("DT_ADMISSAO").Value
                End If

                If IsDate(.Fields("DT_ABERTURA").Value) Then
                    txt_DtAbertura.Text = .Fields("DT_ABERTURA").Value
                End If

                If IsNumeric(.Fields("VL_OUTRAS_RENDAS").Value) Then
                    txt_VlOutras_Rendas.Text = .Fields("VL_OUTRAS_RENDAS").Value
                End If

                If IsNumeric(.Fields("VL_ALUGUEL").Value) Then
                    txt_VlAluguel.Text = .Fields("VL_ALUGUEL").Value
                End If

                If IsNumeric(.Fields("VL_PARCELA_FINANCIAMENTO_RESIDENCIA").Value) Then
                    txt_VlFinanciamento.Text = .Fields("VL_PARCELA_FINANCIAMENTO_RESIDENCIA").Value
                End If

                ' Like the flags above, this value must be non-null and within the item range of
                ' cmb_Enviar_SPC.
                cmb_Enviar_SPC.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_SPC").Value)

                ' The spouse fields follow: the city code and salary are checked with IsNumeric,
                ' and the names, address, contacts and documents with IsDBNull.
                If IsNumeric(.Fields("CD_CIDADE_TRABALHO_CONJUGE").Value) Then
                    txt_Cidade_Trabalho_Conjuge.Text = .Fields("CD_CIDADE_TRABALHO_CONJUGE").Value
                End If

                If IsNumeric(.Fields("VL_SALARIO_CONJUGE").Value) Then
                    txt_VlSalario_Conjuge.Text = .Fields("VL_SALARIO_CONJUGE").Value
                End If

                If IsNumeric(.Fields("PR_DESCONTO_FINANCEIRO").Value) Then
                    txt_PrDesconto_Financeiro.Text = .Fields("PR_DESCONTO_FINANCEIRO").Value
                End If

                If Not IsDBNull(.Fields("DS_CONJUGUE").Value) Then
                    txt_Conjuge.Text = .Fields("DS_CONJUGUE").Value
                End If

                If Not IsDBNull(.Fields("DS_PROFISSAO_CONJUGE").Value) Then
                    txt_Profissao_Conjuge.Text = .Fields("DS_PROFISSAO_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("DS_EMPRESA_CONJUGE").Value) Then
                    txt_Empresa_Conjuge.Text = .Fields("DS_EMPRESA_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("NR_CEP_TRABALHO_CONJUGE").Value) Then
                    txt_CEP_Trabalho_Conjuge.Text = .Fields("NR_CEP_TRABALHO_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("DS_ENDERECO_TRABALHO_CONJUGE").Value) Then
                    txt_Endereco_Trabalho_Conjuge.Text = .Fields("DS_ENDERECO_TRABALHO_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("DS_COMPLEMENTO_TRABALHO_CONJUGE").Value) Then
                    txt_Complemento_Trabalho_Conjuge.Text = .Fields("DS_COMPLEMENTO_TRABALHO_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("DS_BAIRRO_TRABALHO_CONJUGE").Value) Then
                    txt_Bairro_Trabalho_Conjuge.Text = .Fields("DS_BAIRRO_TRABALHO_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("NR_DDD_EMPRESA_CONJUGE").Value) Then
                    txt_NrDDD_Trabalho_Conjuge.Text = .Fields("NR_DDD_EMPRESA_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("NR_TELEFONE_EMPRESA_CONJUGE").Value) Then
                    txt_Telefone_Trabalho_Conjuge.Text = .Fields("NR_TELEFONE_EMPRESA_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("DS_EMAIL_CONJUGE").Value) Then
                    txt_Email_Conjuge.Text = .Fields("DS_EMAIL_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("NR_RG_CONJUGE").Value) Then
                    txt_RG_Conjuge.Text = .Fields("NR_RG_CONJUGE").Value
                End If

                If Not IsDBNull(.Fields("NR_CPF_CONJUGE").Value) Then
                    txt_CPF_Conjuge.Text = .Fields("NR_CPF_CONJUGE").Value
                End If

                If IsDate(.Fields("DT_NASCIMENTO_CONJUGE").Value) Then
                    txt_DtNascimento_Conjuge.Text = .Fields("DT_NASCIMENTO_CONJUGE").Value
                End If

                If IsDate(.Fields("DT_ADMISSAO_CONJUGE").Value) Then
                    txt_DtAdmissao_Conjuge.Text = .Fields("DT_ADMISSAO_CONJUGE").Value
                End If

                ' These flag and type columns are used as item positions in the same way. The
                ' combos' item order therefore has to match the stored numbers, starting at 0.
                cmb_Documento_Duplicata_Xml_Nfe.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_DOCUMENTO_XML_DUPLICATA_NFE").Value)

                cmbTipoBairro.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_BAIRRO").Value)
                cmbTipoLogradouro.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_LOGRADOURO").Value)

                cmb_Enviar_Danfe_PDF.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_DANFE_PDF").Value)
                cmb_Enviar_Boleto_PDF.SelectedIndex = Convert.ToInt32(.Fields("X_ENVIAR_BOLETO_PDF").Value)

                cmb_IsentoPISCOFINS.SelectedIndex = Convert.ToInt32(.Fields("X_ISENTO_PIS_COFINS").Value)
                cmb_IsentoICMS.SelectedIndex = Convert.ToInt32(.Fields("X_ISENTO_ICMS").Value)
                cmb_Desconta_RetencaoNF.SelectedIndex = Convert.ToInt32(.Fields("X_DESCONTA_RETENCAO_TOTAL_NF").Value)
                cmb_Exibir_Historico_Movimentacao.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_HISTORICO_MOVIMENTACAO").Value)
                cmbBloquearNFVenda.SelectedIndex = Convert.ToInt32(.Fields("X_BLOQUEAR_NF_VENDA").Value)

                cmbTipoEnteGovernamental.SelectedIndex = Convert.ToInt32(.Fields("NR_TIPO_ENTE_GOVERNAMENTAL").Value)

                ' TbClientes here is the same recordset as the surrounding With block, written out
                ' in full. The code and description of each pair are guarded separately.
                If Not IsDBNull(TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value) Then
                    txtTipoLogradouro.Text = TbClientes.Fields("CD_TIPO_LOGRADOURO_CIDASC").Value
                End If

                If Not IsDBNull(TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value) Then
                    lblTipoLogradouro.Text = TbClientes.Fields("DS_TIPO_LOGRADOURO_CIDASC").Value
                End If

                If Not IsDBNull(TbClientes.Fields("CD_LOCALIDADE_CIDASC").Value) Then
                    txtLocalidade.Text = TbClientes.Fields("CD_LOCALIDADE_CIDASC").Value
                End If

                If Not IsDBNull(TbClientes.Fields("DS_LOCALIDADE_CIDASC").Value) Then
                    lblLocalidade.Text = TbClientes.Fields("DS_LOCALIDADE_CIDASC").Value
                End If

                If Not IsDBNull(TbClientes.Fields("DS_PROPRIEDADE_CIDASC").Value) Then
                    txtNomePropriedade.Text = TbClientes.Fields("DS_PROPRIEDADE_CIDASC").Value
                End If

                If Not IsDBNull(TbClientes.Fields("DS_EMAIL_COBRANCA").Value) Then
                    txtEmailCobranca.Text = TbClientes.Fields("DS_EMAIL_COBRANCA").Value
                End If

                ' FindString returns the first item whose text starts with the prefix, ignoring
                ' case, or -1 when none does, and -1 clears the selection. For example, a stored 2
                ' searches for "2 - ". The trailing " - " keeps a stored 1 from matching an item
                ' "10 - ...".
                cmbModoPrestacao.SelectedIndex = cmbModoPrestacao.FindString(.Fields("NR_MODO_PRESTACAO").Value.ToString & " - ")
                cmbVinculoPrestacao.SelectedIndex = cmbVinculoPrestacao.FindString(.Fields("NR_VINCULO_PRESTACAO").Value.ToString & " - ")
                cmbTipoFomentoPrestador.SelectedIndex = cmbTipoFomentoPrestador.FindString(.Fields("NR_TIPO_FOMENTO_PRESTADOR").Value.ToString & " - ")
                cmbTipoFomentoTomador.SelectedIndex = cmbTipoFomentoTomador.FindString(.Fields("NR_TIPO_FOMENTO_TOMADOR").Value.ToString & " - ")


                ' This lookup runs only when the box holds numeric text after the fill. Because
                ' the box is not cleared, a null seller column leaves the previous text in place,
                ' and that text is what gets looked up.
                If IsNumeric(txt_Vendedor.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor."

                    Application.DoEvents()
                    ' Each name lookup uses its own short-lived recordset, so TbClientes stays
                    ' positioned on the client row while the lookups run.
                    Dim RS As New Recordset
                    With RS
                        ' A client-side cursor makes ADO report the actual row count, so the
                        ' RecordCount > 0 test below does not see the -1 that some server-side
                        ' cursors return.
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        ' The code text is concatenated straight into the statement, and only the
                        ' IsNumeric test above keeps non-numeric text out. For example, "37" gives
                        ' "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 37)".
                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor.Text & ")"
                        ' MethodBase.GetCurrentMethod().Name evaluates to "Localizar" here. It is
                        ' passed along with the form name, the recordset and the SQL.
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)
                        Sql = String.Empty

                        ' Only the first returned row is read. When nothing matches, the label
                        ' keeps its previous text.
                        If .RecordCount > 0 Then
                            lbl_Vendedor.Text = .Fields("DS_ENTIDADE").Value
                        End If
                        ' Closing and then dropping the reference releases the recordset before
                        ' the next lookup creates a new one under the same local name.
                        .Close()
                    End With
                    RS = Nothing
                End If

                ' The lookup for the indicating seller repeats the seller lookup's steps, this
                ' time for lbl_Vendedor_Indicador_Venda.
                If IsNumeric(txt_Vendedor_Indicador_Venda.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Vendedor Indicador."

                    Application.DoEvents()
                    Dim RS As New Recordset
                    With RS
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Vendedor_Indicador_Venda.Text & ")"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then
                            lbl_Vendedor_Indicador_Venda.Text = .Fields("DS_ENTIDADE").Value
                        End If
                        .Close()
                    End With
                    RS = Nothing
                End If

                ' The carrier name uses the same lookup, keyed on txt_Transportador.
                If IsNumeric(txt_Transportador.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Transportador."

                    Application.DoEvents()
                    Dim RS As New Recordset
                    With RS
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Transportador.Text & ")"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then
                            lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                        End If
                        .Close()
                    End With
                    RS = Nothing
                End If

                ' The redispatch carrier is resolved the same way, from
                ' txt_Transportador_Redespacho.
                If IsNumeric(txt_Transportador_Redespacho.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Transportador Redespacho."

                    Application.DoEvents()
                    Dim RS As New Recordset
                    With RS
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Transportador_Redespacho.Text & ")"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then
                            lbl_Transportador_Redespacho.Text = .Fields("DS_ENTIDADE").Value
                        End If
                        .Close()
                    End With
                    RS = Nothing
                End If


                ' The agreement company's name is looked up the same way. The agreement's own
                ' description, by contrast, comes from the main view further down.
                If IsNumeric(txt_Empresa_Convenio.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Empresa Convênio."

                    Application.DoEvents()
                    Dim RS As New Recordset
                    With RS
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                        Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = " & txt_Empresa_Convenio.Text & ")"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, RS, Sql)
                        Sql = String.Empty

                        If .RecordCount > 0 Then
                            lbl_Empresa_Convenio.Text = .Fields("DS_ENTIDADE").Value
                        End If
                        .Close()
                    End With
                    RS = Nothing
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."

                Application.DoEvents()
                ' These descriptions come from the main recordset, whose view already joins them.
                ' Only the five names above needed separate queries.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                ' The city label joins city and state, so "Lages" and "SC" give "Lages/SC". Only
                ' the city column is checked for null.
                If Not IsDBNull(.Fields("DS_CIDADE").Value) Then
                    lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                End If

                If Not IsDBNull(.Fields("DS_REGIAO").Value) Then
                    lbl_Regiao.Text = .Fields("DS_REGIAO").Value
                End If

                If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                End If

                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then
                    lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                End If

                If Not IsDBNull(.Fields("DS_TABELA_PRECO").Value) Then
                    lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                End If

                If Not IsDBNull(.Fields("DS_ORIGEM").Value) Then
                    lbl_Origem.Text = .Fields("DS_ORIGEM").Value
                End If

                If Not IsDBNull(.Fields("DS_ATIVIDADE_FEDERAL").Value) Then
                    lbl_Atividade.Text = .Fields("DS_ATIVIDADE_FEDERAL").Value
                End If

                If Not IsDBNull(.Fields("DS_CIDADE_COBRANCA").Value) Then
                    lbl_Cidade_Cobranca.Text = .Fields("DS_CIDADE_COBRANCA").Value
                End If

                If Not IsDBNull(.Fields("DS_CIDADE_ENTREGA").Value) Then
                    lbl_Cidade_Entrega.Text = .Fields("DS_CIDADE_ENTREGA").Value
                End If

                If Not IsDBNull(.Fields("DS_TIPO").Value) Then
                    lbl_Tipo.Text = .Fields("DS_TIPO").Value
                End If

                If Not IsDBNull(.Fields("DS_OPERADORA").Value) Then
                    lbl_Operadora_Celular.Text = .Fields("DS_OPERADORA").Value
                End If

                If Not IsDBNull(.Fields("DS_CLASSIFICACAO").Value) Then
                    lbl_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                End If

                If Not IsDBNull(.Fields("DS_FRETE").Value) Then
                    lbl_Frete.Text = .Fields("DS_FRETE").Value
                End If

                If Not IsDBNull(.Fields("DS_MOEDA").Value) Then
                    lbl_Moeda.Text = .Fields("DS_MOEDA").Value
                End If

                If Not IsDBNull(.Fields("DS_GRUPO").Value) Then
                    lbl_Grupo.Text = .Fields("DS_GRUPO").Value
                End If

                If Not IsDBNull(.Fields("DS_CIDADE_TRABALHO").Value) Then
                    lbl_Cidade_Trabalho.Text = .Fields("DS_CIDADE_TRABALHO").Value
                End If

                If Not IsDBNull(.Fields("DS_CIDADE_TRABALHO_CONJUGE").Value) Then
                    lbl_Cidade_Trabalho_Conjuge.Text = .Fields("DS_CIDADE_TRABALHO_CONJUGE").Value
                End If

                ' The state code is kept in a form field for use outside this method and is not
                ' shown in a control of its own.
                If Not IsDBNull(.Fields("DS_UF").Value) Then
                    Ds_UF = .Fields("DS_UF").Value
                End If

                If Not IsDBNull(.Fields("DS_CONVENIO").Value) Then
                    lbl_Convenio.Text = .Fields("DS_CONVENIO").Value
                End If

                If Not IsDBNull(.Fields("DS_TIPO_ORCAMENTO").Value) Then
                    lbl_Tipo_Orcamento.Text = .Fields("DS_TIPO_ORCAMENTO").Value
                End If

                ' Dots, slashes and hyphens are removed before counting. For example,
                ' "123.456.789-09" becomes 11 digits, which shows the button, while a 14-digit
                ' CNPJ such as "12.345.678/0001-90" hides it.
                If Len(Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")) = 11 Then
                    btn_Detalhamento_Receita_Otica.Visible = True
                Else
                    btn_Detalhamento_Receita_Otica.Visible = False
                End If
            End With

            ' This runs after the With block and uses the index set from X_ENTIDADE_PUBLICA. Only
            ' index 1 enables the government entity type and its rate. Every other index disables
            ' both, whatever values they were loaded with.
            If cmb_Entidade_Publica.SelectedIndex = 1 Then
                cmbTipoEnteGovernamental.Enabled = True
                txtAliquotaGovernamental.Enabled = True
            Else
                cmbTipoEnteGovernamental.Enabled = False
                txtAliquotaGovernamental.Enabled = False
            End If

            ' The active control's text was probably changed by the load, so it is copied into the
            ' shared Variaveis.txt_DescCampo afterwards. The Nothing check covers a form with no
            ' focused control.
            If Me.ActiveControl IsNot Nothing Then : Variaveis.txt_DescCampo = Me.ActiveControl.Text : End If

            ' Both the no-row exit and this success path call Controla_Botoes(4). Only this path
            ' then writes "Pronto." here.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure lands here, whether from a query, a null flag conversion or an
            ' out-of-range SelectedIndex, together with the method name. Controls filled before
            ' the failure keep their new values. Nothing in this method resets the "Aguarde..."
            ' status text on this path.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
