' Turns the order loaded on this form into an outgoing invoice in TBL_NOTAS_EMITIDAS and then
' opens that invoice in frm_Outras_Notas. Gera_Nota_Outras first runs checks that need no
' transaction: form validation, an existing invoice for the order, Verifica_OP_Pendente_Pedidos,
' the credit limit and a confirmation prompt. It then copies the order's product and service lines
' into TMP_IMPORTAR_LANCAMENTOS under the current user's code. Inside one transaction it writes
' the invoice header, then one item row per staged line, resolving each line's CME and tax rates.
' After the commit it copies payments, runs the SP_RATEIO_CUSTO_NOTAS_EMITIDAS and
' SP_TOTAL_NOTAS_EMITIDAS procedures and applies tax rules, then reloads the order and shows the
' new invoice.
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports System.Drawing
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports linq2db
Imports Newtonsoft.Json
Imports Ninject
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Configuracao
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Relacionamentos.Entidades
Imports nMivorio.TabOrder
Imports Newtonsoft.Json.Converters
Imports Mivorio.Empresarial.Repositorio
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Pedidos_Balcao
  Inherits Form

#Region " Procedimentos "

  ''' <summary>
  ''' Builds the invoice from the order shown in lbl_Cod. Every exit before Transacao_Iniciar leaves
  ''' the database untouched. Every failure after it calls Transacao_Cancelar, either explicitly or
  ''' through the Catch, so a half-written invoice is never committed.
  ''' </summary>
  Private Sub Gera_Nota_Outras()
    ' Starts empty and receives the new CD_NOTA identity once the header insert has run. Before
    ' that, it briefly holds the lookup that detects an order that was already invoiced.
    Dim CodLcto As String
    ' Holds the CD_IMPORTACAO value last processed, so the header-level updates inside the item
    ' loop run once per distinct value instead of once per line.
    Dim CodItemLcto As String

    Dim Cod_CME As String
    Dim AL_ICMS As String
    Dim Al_ICMS_Substituto As String
    Dim Al_Margem_Substituto As String
    Dim PR_Reducao As String
    Dim Nat_Oper_Desc As String = ""
    ' Points at the same Recordset object as Rs (it is assigned from Rs below), so reads through
    ' either name see the same current row.
    Dim RsItensLcto As Recordset
    Dim CD_CIDADE_DESTINO As String
    Dim DS_UF_DESTINO As String
    Dim UF_Consnf As String
    Dim CD_CIDADE_CONSNF As String
    Dim DataSaida As String = ""
    Dim HoraSaida As String = ""
    Dim CodigoSerieNF As String
    Dim CodEntidade As Object
    Dim indicadorPresenca As Integer
    Dim OrdemCompra As String
    Dim CodigoRedespacho As String = ""

    Try
      CodLcto = ""
      ' Only a numeric order code can go into the unquoted SQL filters below. With no order
      ' loaded, the method does nothing.
      If Not IsNumeric(lbl_Cod.Text) Then
        Exit Sub
      End If
      '
      If dgv_Detalhamento.RowCount <= 0 Then
        Exit Sub
      End If
      '
      If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
        Exit Sub
      End If
      ' Long.Parse normalises the codes before they go into SQL, for example "00042" becomes "42".
      ' Non-numeric text throws here and ends in the Catch before any transaction has been opened.
      Dim CodigoCliente As String = Long.Parse(txt_Cliente.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
      Dim CodigoVendedor As String = Long.Parse(txt_Vendedor.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
      Dim CodigoCarteira As String = Long.Parse(txt_Carteira.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
      Dim CodigoFrPagto As String = Long.Parse(txt_FrPagto.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
      ' These start at "0", so a line that never gets values from the staging table or the tax
      ' grid still converts cleanly with CDbl later.
      Cod_CME = 0
      AL_ICMS = 0
      Al_ICMS_Substituto = 0
      Al_Margem_Substituto = 0
      PR_Reducao = 0
      ' The client's state from SEL_CLIENTES. It is compared with the state shown on the main form
      ' to choose between the CD_CME_DUF and CD_CME_FUF columns of the product register.
      UF_Consnf = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "DS_UF", "SEL_CLIENTES", "CD_ENTIDADE = " & CodigoCliente, "", "")
      DS_UF_DESTINO = frm_Principal.st_UF.Text
      CD_CIDADE_DESTINO = ""
      CD_CIDADE_CONSNF = ""
      '
      'VERIFICAR QUE ATUALIZA A DATA DE SAÍDA NA NF E NO RATEIO. CHAMADO 0007464.
      frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Data Saída NF."
      Application.DoEvents()
      ' The filial-level X_DATA_HORA_SAIDA_NF flag decides whether the header gets a departure
      ' date and time. When it is off, both stay empty and are written as NULL.
      Dim empresaExigeAtualizarDataHoraSaidaNf As Boolean = CBool(Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "X_DATA_HORA_SAIDA_NF", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa, "", ""))
      If empresaExigeAtualizarDataHoraSaidaNf Then
        ' The server date, formatted as yyMMdd, for example 2nd March of a year ending in 24
        ' becomes "240302". The time comes from the same helper with option 3.
        DataSaida = Format(Funcoes.Busca_DataHora_Servidor(1), "yyMMdd")
        HoraSaida = Funcoes.Busca_DataHora_Servidor(3)
      End If
      '
      frm_Principal.st_Status.Text = "Aguarde... Buscando Código Lançamento do Pedido NF."
      Application.DoEvents()
      ' If any invoice already references this order, the lookup returns its numeric CD_NOTA and
      ' the method stops. This prevents invoicing the same order twice.
      CodLcto = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "CD_NOTA", "TBL_NOTAS_EMITIDAS", "CD_PEDIDO = " & lbl_Cod.Text, "", "")
      '
      If IsNumeric(CodLcto) Then
        MsgBox("Pedido já Faturado no Lançamento de Venda Nr: " & CodLcto, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Exit Sub
      Else
        'FR 8826
        If Not X_Permitir_Faturar_OP_Pendente Then
          'VERIFICAR QUE AO REALIZAR O FATURAMENTO DO PEDIDO DE VENDA, NÃO SEJA FEITO CASO EXISTA ALGUMA OP PENDENTE 'CHAMADO - 0009073.
          If Funcoes.Verifica_OP_Pendente_Pedidos(Me, lbl_Cod.Text) Then
            Exit Sub
          End If
        End If

        ' When the credit check fails, the user may open frm_Autoriza_Credito. Only a True
        ' Variaveis.X_Autorizou_Credito, read after that form returns, lets invoicing continue.
        If Not Funcoes.Verifica_Limite_Credito(True, CodigoFrPagto, CodigoCliente, ed_VlTotalNF.Text, "TBL_PEDIDOS", OrigemPagamento.Pedido, lbl_Cod.Text, "") Then
          If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
            ' frm_Chamou records this form as the caller before the authorisation form is shown.
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
            If Not Variaveis.X_Autorizou_Credito Then
              Exit Sub
            End If
          Else
            Exit Sub
          End If
        End If
        ' DefaultButton2 makes "No" the default answer, so pressing Enter does not generate the
        ' invoice.
        If MsgBox("Confirma Gerar Outras NF do Pedido Nr: " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
          Exit Sub
        End If
      End If
      '
      frm_Principal.st_Status.Text = "Aguarde... Buscando Método de Cálculo Valor Unitário."
      Application.DoEvents()
      ' The value "0" or "1" selects how unit price and total are copied into each invoice item in
      ' the Select Case further down.
      Dim NR_METODO_VALOR_UNITARIO_FATURAMENTO As String = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "NR_METODO_VALOR_UNITARIO_FATURAMENTO", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
      '
      frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
      Application.DoEvents()
      ' The staging table is shared and partitioned by CD_USUARIO. Deleting only this user's rows
      ' clears leftovers from an earlier run without touching other users' work.
      ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario, , -1)
      '
      frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
      Application.DoEvents()
      ' Product lines are staged with CD_LANCAMENTO and CD_IMPORTACAO both set to the order code.
      ' Their quantity is VL_M2_CALCULADO when that is above zero, otherwise NR_QUANTIDADE, so
      ' area-priced items are invoiced by area.
      If Funcoes.Busca_Count("TBL_PEDIDOS_ITENS", "CD_PEDIDO = " & lbl_Cod.Text) > 0 Then
        Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                       "(CD_LANCAMENTO,       CD_ITEM, CD_CME, DS_CME, CD_TABELA_PRECO, PR_COMISSAO, CD_ALMOXARIFADO, CD_LOTE, CD_MATERIAL,     CD_USUARIO,         NR_QUANTIDADE,                                                             VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, CD_IMPORTACAO, AL_ICMS, PR_PIS, PR_COFINS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, PR_REDUCAO, DS_OBS, CD_TIPO_EMBALAGEM, CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_DOCUMENTO, DS_OBSNF, AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" & _
                                       "SELECT                                " & lbl_Cod.Text & ", CD_ITEM, CD_CME, DS_CME, CD_TABELA_PRECO, PR_COMISSAO, CD_ALMOXARIFADO, CD_LOTE, CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", CASE WHEN VL_M2_CALCULADO > 0 THEN VL_M2_CALCULADO ELSE NR_QUANTIDADE END, VL_UNITARIO, VL_TOTAL, VL_DESCONTO, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, CD_PEDIDO,     AL_ICMS, AL_PIS, AL_COFINS, Al_ICMS_SUBST, AL_MARGEM_SUBST, AL_IPI, PR_REDUCAO, DS_OBS, CD_TIPO_EMBALAGEM, CD_ENTIDADE_VENDA_ORDEM, CD_TIPO_DOCUMENTO, DS_OBSNF, AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, AL_CBS, AL_IBS_ESTADUAL, AL_IBS_MUNICIPAL, AL_IMPOSTO_SELETIVO, AL_REDUCAO_IBS_ESTADUAL, AL_REDUCAO_IBS_MUNICIPAL, AL_REDUCAO_CBS, VL_BASE_CBS, VL_BASE_IBS_ESTADUAL, VL_BASE_IBS_MUNICIPAL, VL_BASE_IMPOSTO_SELETIVO, VL_CBS, VL_IBS_ESTADUAL, VL_IBS_MUNICIPAL, VL_IMPOSTO_SELETIVO,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS FROM DBO.SEL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text, , -1)
      End If
      '
      frm_Principal.st_Status.Text = "Aguarde... Gravando Serviços."
      Application.DoEvents()
      ' Service lines go into the same staging table with X_SERVICO = 1. CD_SERVICO is stored in
      ' CD_MATERIAL, which is how the item loop later tells services from products and looks them
      ' up.
      If Funcoes.Busca_Count("TBL_PEDIDOS_SERVICOS", "CD_PEDIDO = " & lbl_Cod.Text) > 0 Then
        Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_IMPORTAR_LANCAMENTOS " & _
                                       "(CD_LANCAMENTO,       CD_IMPORTACAO, CD_ITEM, CD_CME, DS_CME, CD_MATERIAL,    CD_USUARIO,         NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_MATERIAL, DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, X_SERVICO)" & _
                                       "SELECT                                " & lbl_Cod.Text & ", CD_PEDIDO,     CD_ITEM, CD_CME, DS_CME, CD_SERVICO, " & Variaveis.Codigo_Usuario & ", NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, PR_DESCONTO, VL_DESCONTO, DS_SERVICO,  DS_UNIDADE, AL_ISS, AL_IRRF, AL_INSS, AL_CSLL, 1         FROM DBO.SEL_PEDIDOS_SERVICOS WHERE CD_PEDIDO = " & lbl_Cod.Text, , -1)
      End If
      ' Both calls run after the two inserts and before the staged rows are read back into the
      ' loop.
      Call Verifica_Importa_Obs_Item(Me, 1)
      Call Ajusta_NrItens()
      '
      frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
      Application.DoEvents()
      Dim DataAtual As String = Funcoes.Busca_DataHora_Servidor(1)
      '
      frm_Principal.st_Status.Text = "Aguarde... Gerando Dados da Nota Fiscal."
      Application.DoEvents()
      ' The loading indicator started here is closed by Loading_Fim on each abort inside the
      ' transaction and after the commit.
      Call Procedures.Loading_Inicia(False)
      '
      Dim CodigoTipoDocumento As String = ""
      CodigoSerieNF = ""
      ' The document type and NF series are looked up only when the order has a numeric order
      ' type. Without one, the series stays empty and is written as NULL.
      If IsNumeric(txt_Tipo_Pedido.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Verifiacando Tipo de Documento."
        Application.DoEvents()
        'ALTERAR PARA BUSCAR CODIGO DO PEDIDO QUANDO GERAR OUTRAS NOTAS. CHAMADO 0003968
        CodigoTipoDocumento = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Name, "CD_TIPO_DOCUMENTO", "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO = " & txt_Tipo_Pedido.Text, "", "")

        frm_Principal.st_Status.Text = "Aguarde... Verificando Série NF do Tipo do Pedido"
        Application.DoEvents()
        If Trim(txt_Tipo_Pedido.Text) <> "" Then
          CodigoSerieNF = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Name, "CD_SERIE_PADRAO_NF", "TBL_TIPO_PEDIDO", "CD_TIPO_PEDIDO = " & txt_Tipo_Pedido.Text & "", "", "")
        End If

        ' The series set on the order type takes precedence. The per-company/filial default in
        ' TBL_CONFIGURACOES_PEDIDOS is used only when the order type has none.
        If Trim(CodigoSerieNF) = "" Then
          'CODIGO DA SERIE DA NOTA FISCAL.
          CodigoSerieNF = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Name, "CD_SERIE_PADRAO_NF", "TBL_CONFIGURACOES_PEDIDOS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " And CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")
        End If
      End If
      '
      If Not IsNumeric(CodigoTipoDocumento) Then
        CodigoTipoDocumento = Cod_Tipo_Documento
      End If

      ' Everything from here to Transacao_Finalizar (header, items, order status and header
      ' adjustments) is committed or rolled back as one unit.
      If Not Transacao_Iniciar(Me) Then
        Exit Sub
      End If

      ' The value is DBNull when none applies, and the header insert then writes NULL. Otherwise
      ' it is quoted as text.
      CodEntidade = Funcoes.Get_IE_ST_Entidade(CodigoCliente, Codigo_Empresa, Codigo_Filial, Me)

      ' NR_IND_PRES comes from the filial's invoicing configuration and is written to the header
      ' unquoted.
      indicadorPresenca = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Name, "NR_IND_PRES", "TBL_NOTAS_FATURAMENTO_CONFIGURACOES", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

      ' The purchase order and the redespacho carrier are copied from the order row. Blank values
      ' are written as NULL.
      OrdemCompra = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "NR_ORDEM_COMPRA", "TBL_PEDIDOS", $"CD_PEDIDO = {lbl_Cod.Text}", "", "")

      CodigoRedespacho = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "CD_TRANSPORTADOR_REDESPACHO", "TBL_PEDIDOS", $"CD_PEDIDO = {lbl_Cod.Text}", "", "")

      'GRAVANDO DADOS DA NOTA FISCAL.
      Call Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS" &
                                     " ( CD_EMPRESA,       CD_FILIAL,       CD_ENTIDADE,           CD_SERIE_NF,                                          CD_TIPODOCUMENTO,        CD_ORIGEM_DADOS, CD_STATUS, CD_PEDIDO,         CD_CARTEIRA,            CD_FORMA_PAGAMENTO,    CD_FRETE,            CD_VENDEDOR,            DT_SAIDA,                                             HR_SAIDA,                                             CD_TRANSPORTADOR,                                                               NR_QUANTIDADE,                                    CD_USUARIO,       CD_USUARIOAT,     DS_ESPECIE,                                                       DS_MARCA,                                                     DT_EMISSAO,                                         DT_LANCAMENTO,                                      DT_CADASTRO, DT_ATUALIZACAO, NR_IE_ST,                                           NR_ORDEM_COMPRA,                                                               CD_TRANSPORTADOR_REDESPACHO,                                                                    DS_OBS,                                                    NR_IND_PRES ,  NR_PESO_LIQUIDO,                                       NR_PESO_BRUTO)" &
            $"VALUES                             ({Variaveis.Codigo_Empresa}, {Variaveis.Codigo_Filial}, {CodigoCliente}, {IIf(IsNumeric(CodigoSerieNF), CodigoSerieNF, "NULL")}, {CodigoTipoDocumento}, 19,              1,         {lbl_Cod.Text}, {CodigoCarteira}, {CodigoFrPagto}, ?, {CodigoVendedor}, {IIf(Trim(DataSaida) <> "", $"'{DataSaida}'", "NULL")}, {IIf(Trim(HoraSaida) <> "", $"'{HoraSaida}'", "NULL")}, {IIf(IsNumeric(txt_Transportador.Text), txt_Transportador.Text, "NULL")}, {Replace(CDbl(txt_NrVolumes.Text), ",", ".")}, {Variaveis.Codigo_Usuario}, {Variaveis.Codigo_Usuario}, {IIf(Trim(Ds_Especie_NFE) <> "", $"'{Replace(Ds_Especie_NFE, "'", "''")}'", "NULL")}, {IIf(Trim(Ds_Marca_NFE) <> "", $"'{Replace(Ds_Marca_NFE, "'", "''")}'", "NULL")}, SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), SUBSTRING(CONVERT(VARCHAR, GETDATE(), 112), 1, 10), GETDATE(),   GETDATE(),      {IIf(IsDBNull(CodEntidade), "NULL", $"'{CodEntidade}'")}, {IIf(String.IsNullOrWhiteSpace(OrdemCompra), "NULL", $"'{Replace(OrdemCompra, "'", "''")}'")}, {IIf(String.IsNullOrWhiteSpace(CodigoRedespacho), "NULL", CodigoRedespacho)}, '{Replace(txt_OBS.Text, "'", "''")} Pedido Balcão Nr.: {lbl_Cod.Text}', {indicadorPresenca}, {Replace(CDbl(txt_NrPeso_Liquido.Text), ",", ".")}, {Replace(CDbl(txt_NrPeso_Bruto.Text), ",", ".")} )", Long.Parse(txt_Frete.Text))

      ' Busca_Identity returns the identity generated by the insert above. That value is the new
      ' invoice's CD_NOTA, and every following statement keys on it.
      CodLcto = Funcoes.Busca_Identity("TBL_NOTAS_EMITIDAS")
      ' The header row's MD5 is stored now and stored again near the end, after totals and taxes
      ' have changed the row.
      GravarMD5($"CD_NOTA = {CodLcto}", "TBL_NOTAS_EMITIDAS", "")
      '
      CodItemLcto = ""
      ' A non-numeric identity skips the whole item stage, and the empty transaction is still
      ' finalised.
      If IsNumeric(CodLcto) Then
        Dim Rs As New ADODB.Recordset
        Dim RsGravaItens As ADODB.Recordset
        Dim Contador As Integer
        Dim StrSQL As String
        RsGravaItens = New ADODB.Recordset
        RsGravaItens.ActiveConnection = ConexaoBd.CnBanco
        RsGravaItens.CursorLocation = CursorLocationEnum.adUseClient
        RsItensLcto = Rs
        RsItensLcto.ActiveConnection = ConexaoBd.CnBanco
        RsItensLcto.CursorLocation = CursorLocationEnum.adUseClient
        '
        If Not X_Ordem_Alfabetica Then
          StrSQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") ORDER BY CD_IMPORTACAO"
        Else
          StrSQL = "SELECT CD_LANCAMENTO, CD_ITEM, CD_IMPORTACAO, CD_TIPO_DOCUMENTO, DS_MATERIAL, CD_MATERIAL, X_SERVICO FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Variaveis.Codigo_Usuario & ") ORDER BY DS_MATERIAL"
        End If
        ' Opens the staged lines for this user through Rs, which is the same object as
        ' RsItensLcto. Rows are then walked through RsItensLcto while fields are also read through
        ' Rs.
        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rs, StrSQL)
        StrSQL = String.Empty
        If RsItensLcto.RecordCount > 0 Then
          ' Contador numbers the invoice items 1, 2, 3 in the recordset order chosen above,
          ' independent of the order's own CD_ITEM values.
          Contador = 1
          RsItensLcto.MoveFirst()
          Do While Not RsItensLcto.EOF
            'VERIFICAR QUE QUANDO OCORRA COM ITENS DE SERVIÇOS AO GERAR OUTRAS NOTAS NÃO EXIBA A MENSAGEM. CHAMADO 0005224
            If Rs.Fields("X_SERVICO").Value = False Then
              ' The first choice is the CME already staged for this exact line, matched by
              ' material, CD_IMPORTACAO, CD_ITEM and user.
              Cod_CME = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "CD_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rs("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
              Nat_Oper_Desc = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "DS_CME", "TMP_IMPORTAR_LANCAMENTOS", "CD_MATERIAL = " & Rs("CD_MATERIAL").Value & " AND CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
              ' With a numeric CD_IMPORTACAO, the ICMS, ST, margin, reduction, PIS and COFINS
              ' rates come from the staged line. Otherwise all of them are set to zero.
              If IsNumeric(RsItensLcto("CD_IMPORTACAO").Value) Then
                AL_ICMS = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "AL_ICMS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                Al_ICMS_Substituto = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "Al_ICMS_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                Al_Margem_Substituto = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "AL_MARGEM_SUBST", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                PR_Reducao = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "PR_REDUCAO", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")

                Al_PIS = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "PR_PIS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
                Al_COFINS = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "PR_COFINS", "TMP_IMPORTAR_LANCAMENTOS", "CD_IMPORTACAO = " & RsItensLcto("CD_IMPORTACAO").Value & " AND CD_ITEM = " & Rs("CD_ITEM").Value & " AND CD_USUARIO = " & Variaveis.Codigo_Usuario, "", "")
              Else
                AL_ICMS = "0,00"
                Al_ICMS_Substituto = "0,00"
                Al_Margem_Substituto = "0,00"
                PR_Reducao = "0,00"
                Al_PIS = "0"
                Al_COFINS = "0"
              End If
              'verificando se é material ou serviço
              If Not IsNumeric(Cod_CME) AndAlso Rs.Fields("X_SERVICO").Value = False Then
                Dim grade As DadosGradeTributariaItem = New BuscaGradeTributariaServico(
                  IoC.Kernel.Get(Of BancoContexto)(),
                  OrigemPagamento.Pedido,
                  CodLcto,
                  Nothing
                ).Buscar(Rs("CD_MATERIAL").Value)

                ' When a grid is found, its rates replace those read from the staging table. Its
                ' CME is used only if numeric. Its ICMS reduction is used only if above zero,
                ' otherwise Validar_Reducao decides.
                If Not grade Is Nothing Then
                  If IsNumeric(grade.CodigoCmeSaida) Then
                    Cod_CME = grade.CodigoCmeSaida
                    Nat_Oper_Desc = grade.DescricaoCmeSaida
                  End If
                  PR_Reducao = If(grade.PercentualReducaoIcms > 0, grade.PercentualReducaoIcms, Funcoes.Validar_Reducao(Me, RsItensLcto("CD_MATERIAL").Value, PR_Reducao))
                  Al_Margem_Substituto = grade.MargemSituacaoTributaria
                  AL_ICMS = grade.AliquotaIcms
                  Al_ICMS_Substituto = grade.AliquotaIcmsSubstituto
                  Al_PIS = grade.AliquotaPis
                  Al_COFINS = grade.AliquotaCofins
                Else
                  PR_Reducao = Funcoes.Validar_Reducao(Me, RsItensLcto("CD_MATERIAL").Value, PR_Reducao)
                End If
              End If

              ' As a last resort, the CME comes from the product register. For example, a client
              ' in the same state as the main form's st_UF takes CD_CME_DUF and DS_CME_DUF, while
              ' any other state takes the FUF pair. A DBNull becomes an empty string.
              If Not IsNumeric(Cod_CME) Then
                With RsGravaItens
                  ' The shared RsGravaItens is closed before reuse, because the ADODB Open used by
                  ' Abrir_RecordSet expects a closed recordset.
                  If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                  StrSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rs("CD_MATERIAL").Value & ")"
                  Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsGravaItens, StrSQL)
                  StrSQL = String.Empty
                  If UF_Consnf = DS_UF_DESTINO Then
                    Cod_CME = If(Not IsDBNull(.Fields("CD_CME_DUF").Value), .Fields("CD_CME_DUF").Value, "")
                    Nat_Oper_Desc = If(Not IsDBNull(.Fields("DS_CME_DUF").Value), .Fields("DS_CME_DUF").Value, "")
                  Else
                    Cod_CME = If(Not IsDBNull(.Fields("CD_CME_FUF").Value), .Fields("CD_CME_FUF").Value, "")
                    Nat_Oper_Desc = If(Not IsDBNull(.Fields("DS_CME_FUF").Value), .Fields("DS_CME_FUF").Value, "")
                  End If
                  .Close()
                End With
              End If

              'CHAMADO 0007636: veio do chamado 0007473.
              'BUSCA A NATUREZA DO ESTOQUE, TRATAMENTO DO GRUPO.
              Dim itensCodigoGrade As Integer = Funcoes.retornarValorConsulta(Of Integer)($"SELECT CD_GRADE_TRIBUTARIA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {RsItensLcto("CD_MATERIAL").Value}", 0, False)
              Cod_CME = BuscarNaturezaGradeDocumento(Cod_CME, itensCodigoGrade)
              Nat_Oper_Desc = Funcoes.retornarValorConsulta(Of String)($"SELECT DS_CME FROM TBL_CME WHERE CD_CME = {Cod_CME}", "", False)

              ' A product that still has no numeric CME rolls back the whole invoice, closes the
              ' recordset and the loading indicator, and stops. The message names the product so
              ' the user can fix its register.
              If Not IsNumeric(Cod_CME) Then
                Call Transacao_Cancelar(Me)
                MsgBox("Natureza do Estoque do Produto: " & RsItensLcto("DS_MATERIAL").Value & " não está Configurado no Cadastro de Produtos!" & vbCrLf & "Favor Verificar Configurações [Menu / Estoque / Cadastros / Produtos].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                RsItensLcto.Close()
                Rs = Nothing
                Call Loading_Fim(False)
                Exit Sub
              End If
            End If
            'Incluir serviço para buscar nat oper serviço
            If Rs.Fields("X_SERVICO").Value = True Then
                With RsGravaItens
                    If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                    StrSQL = "SELECT CD_CME_DUF, CD_CME_FUF, DS_CME_DUF, DS_CME_FUF FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & Rs("CD_MATERIAL").Value & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsGravaItens, StrSQL)
                    StrSQL = String.Empty
                    If UF_Consnf = DS_UF_DESTINO Then
                        Cod_CME = If(Not IsDBNull(.Fields("CD_CME_DUF").Value), .Fields("CD_CME_DUF").Value, "")
                        Nat_Oper_Desc = If(Not IsDBNull(.Fields("DS_CME_DUF").Value), .Fields("DS_CME_DUF").Value, "")
                    Else
                        Cod_CME = If(Not IsDBNull(.Fields("CD_CME_FUF").Value), .Fields("CD_CME_FUF").Value, "")
                        Nat_Oper_Desc = If(Not IsDBNull(.Fields("DS_CME_FUF").Value), .Fields("DS_CME_FUF").Value, "")
                    End If
                    .Close()
                End With
                ' As with products, a service without a CME rolls back the whole invoice instead
                ' of writing the note without it.
                If Not IsNumeric(Cod_CME) Then
                    Call Transacao_Cancelar(Me)
                    MsgBox("Natureza do Estoque do Serviço: " & RsItensLcto("DS_MATERIAL").Value & " não está Configurado no Cadastro de Serviços!" & vbCrLf & "Favor Verificar Configurações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    RsItensLcto.Close()
                    Rs = Nothing
                    Call Loading_Fim(False)
                    Exit Sub
                End If
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
            Application.DoEvents()

            'LOGICA ALTERADA: ERA ATRAVES DO AL_ICMS_SUBST PORÉM FOI ALTERADO PARA USAR O CAMPO AL_ICMS.

            Dim cstIbsCbs As ClassificacaoTributaria = ObterClassificacaoTributaria(Cod_CME)

            ' Only "0" and "1" write an item row. Both copy the remaining fiscal columns from the
            ' staged line, and only the price columns differ.
            Select Case NR_METODO_VALOR_UNITARIO_FATURAMENTO
                ' Method "0" copies VL_UNITARIO, VL_TOTAL and the discount columns unchanged, so
                ' the discount stays visible as VL_DESCONTO_ITEM and PR_DESCONTO.
                Case "0"
                    ' The resolved CME, its escaped description and the line's tax rates are
                    ' spliced in as literals. All other values come from the single staged row
                    ' matched by user and CD_ITEM.
                    Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                   "(CD_NOTA,                CD_ITEM,         CD_VENDEDOR,                  CD_MATERIAL, CD_USUARIO,             CD_USUARIOAT,           CD_CME,          DS_CME,           PR_COMISSAO, CD_TIPO_EMBALAGEM, CD_ALMOXARIFADO, CD_LOTE, NR_QUANTIDADE, AL_ICMS,                                        AL_PIS,                                   AL_COFINS,                                  Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                     PR_REDUCAO,                                        AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO_ITEM, PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM,                          AL_CBS,                          AL_IBS_ESTADUAL,                          AL_IBS_MUNICIPAL,                          AL_IMPOSTO_SELETIVO,                          AL_REDUCAO_IBS_ESTADUAL,                          AL_REDUCAO_IBS_MUNICIPAL,                          AL_REDUCAO_CBS,                          VL_BASE_CBS,                          VL_BASE_IBS_ESTADUAL,                          VL_BASE_IBS_MUNICIPAL,                          VL_BASE_IMPOSTO_SELETIVO,                          VL_CBS,                          VL_IBS_ESTADUAL,                          VL_IBS_MUNICIPAL,                          VL_IMPOSTO_SELETIVO,                                                  CD_CST_IBS_CBS,                                           CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
                                                   "SELECT                                    " & CodLcto & ", " & Contador & ", " & CodigoVendedor & ", CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Nat_Oper_Desc, "'", "''") & "', PR_COMISSAO, CD_TIPO_EMBALAGEM, CD_ALMOXARIFADO, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(AL_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & ", " & Replace(CDbl(Al_ICMS_Substituto), ",", ".") & ", " & Replace(CDbl(Al_Margem_Substituto), ",", ".") & ", " & Replace(CDbl(PR_Reducao), ",", ".") & " , AL_IPI, VL_UNITARIO, VL_TOTAL, VL_DESCONTO,      PR_DESCONTO, DS_MATERIAL, DS_UNIDADE, DS_OBSNF,              GETDATE(),      AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, TMP_IMPORTAR_LANCAMENTOS.AL_CBS, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.VL_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_IMPOSTO_SELETIVO, " & FormatarTexto(cstIbsCbs?.CodigoCstIbsCbs, Nothing) & ", " & FormatarTexto(cstIbsCbs?.CodigoClassificacaoTributaria, Nothing) & " FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & Rs("CD_ITEM").Value, , -1)
                ' Method "1" stores net prices and omits the discount columns. For example, a unit
                ' price of 10.00 with PR_DESCONTO 5 becomes 10 − (5/100 × 10) = 9.50, and a
                ' VL_TOTAL of 100.00 with VL_DESCONTO 5.00 becomes 95.00.
                Case "1"
                    Call ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                                   "(CD_NOTA,                CD_ITEM,         CD_VENDEDOR,                  CD_MATERIAL, CD_USUARIO,             CD_USUARIOAT,           CD_CME,          DS_CME,           PR_COMISSAO, CD_TIPO_EMBALAGEM, CD_ALMOXARIFADO, CD_LOTE, NR_QUANTIDADE, AL_ICMS,                                        AL_PIS,                                   AL_COFINS,                                   Al_ICMS_SUBST,                                     AL_MARGEM_SUBST,                                     PR_REDUCAO,                                       AL_IPI, VL_UNITARIO,                                       VL_TOTAL,                 DS_MATERIAL, DS_UNIDADE, DS_INFO_ADICIONAL_NFE, DT_ATUALIZACAO, AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM,                          AL_CBS,                          AL_IBS_ESTADUAL,                          AL_IBS_MUNICIPAL,                          AL_IMPOSTO_SELETIVO,                          AL_REDUCAO_IBS_ESTADUAL,                          AL_REDUCAO_IBS_MUNICIPAL,                          AL_REDUCAO_CBS,                          VL_BASE_CBS,                          VL_BASE_IBS_ESTADUAL,                          VL_BASE_IBS_MUNICIPAL,                          VL_BASE_IMPOSTO_SELETIVO,                          VL_CBS,                          VL_IBS_ESTADUAL,                          VL_IBS_MUNICIPAL,                          VL_IMPOSTO_SELETIVO,                                                  CD_CST_IBS_CBS,                                           CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS)" &
                                                   "SELECT                                    " & CodLcto & ", " & Contador & ", " & CodigoVendedor & ", CD_MATERIAL, " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & Cod_CME & ", '" & Replace(Nat_Oper_Desc, "'", "''") & "', PR_COMISSAO, CD_TIPO_EMBALAGEM, CD_ALMOXARIFADO, CD_LOTE, NR_QUANTIDADE, " & Replace(CDbl(AL_ICMS), ",", ".") & ", " & Replace(CDbl(Al_PIS), ",", ".") & " , " & Replace(CDbl(Al_COFINS), ",", ".") & ",  " & Replace(CDbl(Al_ICMS_Substituto), ",", ".") & ", " & Replace(CDbl(Al_Margem_Substituto), ",", ".") & ", " & Replace(CDbl(PR_Reducao), ",", ".") & ", AL_IPI, VL_UNITARIO - ((PR_DESCONTO / 100) * VL_UNITARIO), (VL_TOTAL - VL_DESCONTO), DS_MATERIAL, DS_UNIDADE, DS_OBSNF,              GETDATE(),      AL_FCP, AL_FCP_ST, NR_COMPRIMENTO, NR_ALTURA, NR_INDICE_PESO, NR_ESPESSURA, NR_LARGURA, NR_QUANTIDADE_METRAGEM, TMP_IMPORTAR_LANCAMENTOS.AL_CBS, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.AL_REDUCAO_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_BASE_IMPOSTO_SELETIVO, TMP_IMPORTAR_LANCAMENTOS.VL_CBS, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_ESTADUAL, TMP_IMPORTAR_LANCAMENTOS.VL_IBS_MUNICIPAL, TMP_IMPORTAR_LANCAMENTOS.VL_IMPOSTO_SELETIVO, " & FormatarTexto(cstIbsCbs?.CodigoCstIbsCbs, Nothing) & ", " & FormatarTexto(cstIbsCbs?.CodigoClassificacaoTributaria, Nothing) & " FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE CD_USUARIO = " & Variaveis.Codigo_Usuario & " AND CD_ITEM = " & Rs("CD_ITEM").Value, , -1)
            End Select

            ' Each item's MD5 is stored under the number it was just inserted with, so Contador
            ' must only advance after this call.
            GravarMD5($"CD_NOTA = {CodLcto} AND CD_ITEM = {Contador}", "TBL_NOTAS_EMITIDAS_ITENS", "")
            Contador = Contador + 1

            ' Every staged row carries the order code in CD_IMPORTACAO. This block therefore runs
            ' on the first line, and again only if a later line has a different value.
            If IsNumeric(RsItensLcto("CD_IMPORTACAO").Value) Then
              If CodItemLcto <> RsItensLcto("CD_IMPORTACAO").Value.ToString() Then
                CodItemLcto = RsItensLcto("CD_IMPORTACAO").Value
                '
                frm_Principal.st_Status.Text = "Buscando Status de Finalização."
                Application.DoEvents()
                ' The order must be moved to a status flagged X_FINALIZACAO. If no such status
                ' exists, the whole invoice is rolled back.
                Dim QtdeRegStatus As Long = Funcoes.Busca_Count("TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1")
                If QtdeRegStatus <= 0 Then
                  Call Transacao_Cancelar(Me)
                  MsgBox("Nenhum Status de de Finalização Configurado!" & vbCrLf & "Verifique o Cadastro de Status Global.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                  Call Loading_Fim(False)
                  Exit Sub
                End If
                Dim CodStatusFinalizacao As String = Funcoes.Busca_Campo_Tabela("Gera_Nota_Outras", Me.Name, "CD_STATUS", "TBL_STATUS_GLOBAL", "X_FINALIZACAO = 1", "", "")
                '
                frm_Principal.st_Status.Text = "Atualizando Status do Pedido."
                Application.DoEvents()
                ' The order's status change is inside the same transaction as the invoice, so a
                ' later rollback restores the order as well.
                Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS SET CD_STATUS = " & CodStatusFinalizacao & " WHERE CD_PEDIDO = " & CodItemLcto, , -1)
                ' Discount, freight, FOB freight and other charges are added to what the header
                ' already holds (VL_x = VL_x + value), using the same comma-to-dot conversion as
                ' the insert.
                If txt_VlDesconto.Text > 0 Then
                  frm_Principal.st_Status.Text = "Atualizando Valor do Desconto."
                  Application.DoEvents()
                  Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_DESCONTO = VL_DESCONTO + " & Replace(CDbl(txt_VlDesconto.Text), ",", ".") & " WHERE CD_NOTA = " & CodLcto, , -1)
                End If
                If txt_VlFrete.Text > 0 Then
                  frm_Principal.st_Status.Text = "Atualizando Valor do Frete."
                  Application.DoEvents()
                  Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE = VL_FRETE + " & Replace(CDbl(txt_VlFrete.Text), ",", ".") & " WHERE CD_NOTA = " & CodLcto, , -1)
                End If
                If txtValorFreteFOB.Text > 0 Then
                  frm_Principal.st_Status.Text = "Atualizando Valor do Frete FOB."
                  Application.DoEvents()
                  Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_FRETE_FOB = VL_FRETE_FOB + " & Replace(CDbl(txtValorFreteFOB.Text), ",", ".") & " WHERE CD_NOTA = " & CodLcto, , -1)
                End If
                If txt_VlOutras.Text > 0 Then
                  frm_Principal.st_Status.Text = "Atualizando Outros Valores."
                  Application.DoEvents()
                  Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET VL_OUTRAS = VL_OUTRAS + " & Replace(CDbl(txt_VlOutras.Text), ",", ".") & " WHERE CD_NOTA = " & CodLcto, , -1)
                End If
                ' This sets NR_QUANTIDADE on the header to the volume count, replacing the value
                ' written by the insert.
                If txt_NrVolumes.Text > 0 Then
                  frm_Principal.st_Status.Text = "Aguarde... Atualizando Código do Veículo."
                  Application.DoEvents()
                  Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET NR_QUANTIDADE = " & Replace(CDbl(txt_NrVolumes.Text), ",", ".") & " WHERE CD_NOTA = " & CodLcto, , -1)
                End If
                Dim Obs As String = ""
                ' Each configuration flag appends a labelled value such as "Vendedor: <name> " to
                ' the observation. The result is appended to DS_OBS only when at least one flag
                ' contributed.
                If X_OBS_Carteira_NF Then
                  Obs = Obs & "Carteira: " & lbl_Carteira.Text & " "
                End If
                If X_OBS_FrPagto_NF Then
                  Obs = Obs & "Forma de Pagamento: " & lbl_FrPagto.Text & " "
                End If
                If X_OBS_Vendedor_NF Then
                  Obs = Obs & "Vendedor: " & lbl_Vendedor.Text & " "
                End If
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
                Application.DoEvents()
                If Trim(Obs) <> "" Then
                  Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = DS_OBS + ' " & Replace(Obs, "'", "''") & " ' WHERE CD_NOTA = " & CodLcto, , -1)
                End If
                'ALTERAR PARA NÃO EXPORTAR CODIGO DO PEDIDO NAS OBSERVAÇÕES DA NOTA FISCAL. CHAMADO 0003096.
                If Not X_Exportar_Cod_Pedido_OBS_NF Then
                  Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = REPLACE(DS_OBS, ' Pedido Balcão Nr.: " & lbl_Cod.Text & "', '') WHERE CD_NOTA = " & CodLcto, , -1)
                End If
              End If
            End If
            ' DoEvents keeps the status bar repainting during long orders.
            Application.DoEvents()
            RsItensLcto.MoveNext()
          Loop
        End If
        ' The recordset and its references are released only after every line has been written.
        RsItensLcto.Close()
        Rs = Nothing
        RsGravaItens = Nothing
        RsItensLcto = Nothing
      End If
      '
      If Not Transacao_Finalizar(Me) Then
        Exit Sub
      End If

      ' The order's receivable payment entries are copied to the new invoice. This runs after the
      ' commit, so it is not rolled back with the invoice.
      Call New PagamentoLancamentoServico(OrigemPagamento.Pedido, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, txt_Codigo.Text).CopiarPagamentos(OrigemPagamento.NotaFiscal, CodLcto, False)

      Call Loading_Fim(False)
      '
      frm_Principal.st_Status.Text = "Aguarde... Atualizando Rateios."
      Application.DoEvents()
      ' Cost apportionment and then the invoice totals are recalculated by stored procedures once
      ' all items exist. Totals run second so they reflect the apportioned values.
      ConexaoBd.CnBanco.Execute($"EXEC SP_RATEIO_CUSTO_NOTAS_EMITIDAS {CodLcto}, -1 ", , -1)
      ConexaoBd.CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & CodLcto, , -1)
      '
      Call Funcoes.Verifica_Regra_Impostos(Me, CodLcto, 1)
      GravarMD5($"CD_NOTA = {CodLcto}", "TBL_NOTAS_EMITIDAS", "")
      ' CodItemLcto still holds the last CD_IMPORTACAO value processed here, which is the order
      ' code, and is converted to Integer alongside the new CD_NOTA.
      GerarDefensivosNota(CInt(CodLcto), CInt(CodItemLcto), True)
      '
      Call MsgBox("IMPORTAÇÃO GERADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
      ' Localizar reloads this order so the form shows its new finalised status. Codigo_Pesquisado
      ' is then switched to the invoice code for the invoice form.
      Codigo_Pesquisado = lbl_Cod.Text
      Localizar()
      Codigo_Pesquisado = CodLcto
      CodLcto = String.Empty
      CodItemLcto = String.Empty
      ' Any earlier frm_Outras_Notas instance is disposed before a new one is centred in the MDI
      ' parent. frm_Nome "CHAMOU_CADASTRO" is set first for that form to read.
      If Codigo_Pesquisado > 0 Then
        frm_Nome = "CHAMOU_CADASTRO"
        If Not frm_Outras_Notas.IsDisposed Then frm_Outras_Notas.Dispose()
        Call CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
      End If
    Catch Ex As Exception
      ' The rollback is wrapped in its own Try because the error may have happened before a
      ' transaction existed. A failing rollback then cannot hide the original exception.
      Try
        Call Transacao_Cancelar(Me)
      Catch
      End Try
      ' The reported message adds the method name to the exception text. Trata_Erros receives this
      ' form's name as the place of origin.
      Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

#End Region

End Class
