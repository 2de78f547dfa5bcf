Imports System.Reflection

Partial Public Module Procedures

    ''' <summary>
    ''' Opens the query on CnBanco as a client-side read-only recordset, through Abrir_RecordSet (its
    ''' NOLOCK hint and deadlock retry).
    ''' </summary>
    Public Sub Abrir_TabelaSQL(ByRef Tabela As ADODB.Recordset, ByVal Sql As String, ByVal Ds_Natureza_Evento As String, ByVal Ds_Formulario As String)
        If Tabela Is Nothing Then Tabela = New ADODB.Recordset
        If Tabela.State = 1 Then Tabela.Close()
        Tabela.ActiveConnection = ConexaoBd.CnBanco
        Tabela.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Abrir_RecordSet(Ds_Natureza_Evento, Ds_Formulario, 0, Tabela, Sql)
    End Sub

    ''' <summary>
    ''' Fills an empty NCM table (TBL_MATERIAIS_NCM) with the NCMs of the IBPT table loaded for the
    ''' branches (TBL_MATERIAIS_NCM_ESTADO).
    ''' </summary>
    Public Sub Gera_NCM()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Tabela NCM."
            Application.DoEvents()
            Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_NCM (NR_NCM, DS_NCM, NR_ALIQUOTA_TRIBUTOS_NF, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO) " &
                              "SELECT NR_NCM, MAX(DS_NCM), MAX(NR_ALIQUOTA_TRIBUTOS_NF), MAX(NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO) " &
                              "FROM DBO.TBL_MATERIAIS_NCM_ESTADO WHERE CD_EMPRESA = ? AND CD_FILIAL = ? " &
                              "AND NR_NCM NOT IN (SELECT NR_NCM FROM DBO.TBL_MATERIAIS_NCM) GROUP BY NR_NCM",
                              CLng(Val(Codigo_Empresa)), CLng(Val(Codigo_Filial)))
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "frm_PesqMateriais_NCM", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lei da Transparência: copies the IBPT rates of the branch (TBL_MATERIAIS_NCM_ESTADO) to the NCMs
    ''' (TBL_MATERIAIS_NCM) that have none yet, or to all of them with Todos; only to Nr_NCM when given.
    ''' </summary>
    Public Sub Set_IBPT(ByVal Todos As Boolean, ByVal Nr_NCM As String)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Alíquotas Lei Transparência (IBPT)."
            Application.DoEvents()
            Dim Sql As String = "UPDATE NCM SET NCM.NR_ALIQUOTA_TRIBUTOS_NF = IBPT.NR_ALIQUOTA_TRIBUTOS_NF, " &
                                "NCM.NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO = IBPT.NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO " &
                                "FROM DBO.TBL_MATERIAIS_NCM NCM INNER JOIN DBO.TBL_MATERIAIS_NCM_ESTADO IBPT ON IBPT.NR_NCM = NCM.NR_NCM " &
                                "WHERE IBPT.CD_EMPRESA = ? AND IBPT.CD_FILIAL = ?"
            Dim Valores As New List(Of Object) From {CLng(Val(Codigo_Empresa)), CLng(Val(Codigo_Filial))}
            If Not Todos Then Sql &= " AND ISNULL(NCM.NR_ALIQUOTA_TRIBUTOS_NF, 0) = 0 AND ISNULL(NCM.NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, 0) = 0"
            If Trim(Nr_NCM) <> "" Then
                Sql &= " AND NCM.NR_NCM = ?"
                Valores.Add(Trim(Nr_NCM))
            End If
            Executar_Consulta(Sql, Valores.ToArray())
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "frm_Materiais_NCM", Nothing)
        End Try
    End Sub

End Module

Partial Public Module Procedures

    ''' <summary>
    ''' Opens CnBanco_CRM: the CRM database beside the program's own, on the same server and login
    ''' (the database name with "_CRM", as the log database takes "_Historico_Dados").
    ''' </summary>
    Public Sub Conectar_CRM()
        Try
            If ConexaoBd.CnBanco_CRM.State = ConnectionState.Open Then Exit Sub
            ConexaoBd.CnBanco_CRM.ConnectionTimeout = 60
            ConexaoBd.CnBanco_CRM.ConnectionString = String.Format("Provider=SQLOLEDB.1;Password = {0};Persist Security Info = True; User ID = {1} ;Initial Catalog = {2}; Data Source = {3};",
                                                                   ConexaoBd.Senha_DB, ConexaoBd.User_DB, ConexaoBd.DataBase & "_CRM", ConexaoBd.Endereco_Conexao)
            ConexaoBd.CnBanco_CRM.Open()
        Catch ex As Exception
            Trata_Erros("Não foi possível conectar ao banco de dados do CRM." & vbNewLine & ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "frm_Usuarios_Acessos", Nothing)
        End Try
    End Sub

End Module

Partial Public Module Funcoes

    ''' <summary>
    ''' The order defaults of the company and branch (SEL_CONFIGURACOES_PEDIDOS): freight, wallet,
    ''' payment method and currency codes with their descriptions, and the suggested discount. Without
    ''' a configuration the codes and descriptions are DBNull and the discount 0.
    ''' </summary>
    Public Function ObterConfiguracaoPedidos(ByVal nomeFormulario As String) As Object
        Dim Tabela As DataTable = Tabela_Recordset(Executar_Consulta(
            "SELECT TOP 1 CD_FRETE AS codigoFrete, DS_FRETE AS descricaoFrete, CD_CARTEIRA AS codigoCarteira, DS_CARTEIRA AS descricaoCarteira, " &
            "CD_FORMA_PAGAMENTO AS codigoFormaPagamento, DS_FORMA_PAGAMENTO AS descricaoFormaPagamento, CD_MOEDA AS codigoMoeda, DS_MOEDA AS descricaoMoeda, " &
            "PR_DESCONTO_SUGERIDO AS percentualSugeridoDesconto FROM DBO.SEL_CONFIGURACOES_PEDIDOS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?",
            CLng(Val(Codigo_Empresa)), CLng(Val(Codigo_Filial))))

        Dim Configuracao As IDictionary(Of String, Object) = New System.Dynamic.ExpandoObject()
        For Each Nome As String In {"codigoFrete", "descricaoFrete", "codigoCarteira", "descricaoCarteira", "codigoFormaPagamento",
                                    "descricaoFormaPagamento", "codigoMoeda", "descricaoMoeda", "percentualSugeridoDesconto"}
            Configuracao(Nome) = If(Tabela.Rows.Count > 0, Tabela.Rows(0)(Nome), DBNull.Value)
        Next
        If IsDBNull(Configuracao("percentualSugeridoDesconto")) Then Configuracao("percentualSugeridoDesconto") = 0
        Return Configuracao
    End Function

End Module

Partial Public Module Procedures

    ''' <summary>
    ''' The withholdings of an entry note (TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO) from the nature of its
    ''' items (TBL_CME: the withheld-tax code and rate of IRRF, PIS, COFINS and CSLL): one line over the
    ''' note's total, each tax's value its rate on that base, due on the entry date. A nature without
    ''' withheld taxes generates nothing.
    ''' </summary>
    Public Sub Gerar_Impostos_Retidos(ByVal Formulario As Form, ByVal Cd_Entrada As Object, ByVal Dt_Entrada As Object, ByVal Vl_Total As Object)
        Try
            If Not IsNumeric(Cd_Entrada) OrElse Not IsDate(Dt_Entrada) OrElse Not IsNumeric(Vl_Total) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Gerando Impostos Retidos."
            Application.DoEvents()

            Dim Natureza As DataTable = Tabela_Recordset(Executar_Consulta(
                "SELECT TOP 1 C.CD_IMPOSTO_RETIDO_IRRF, C.VL_VARIACAO_IRRF, C.CD_IMPOSTO_RETIDO_PIS, C.VL_VARIACAO_PIS, " &
                "C.CD_IMPOSTO_RETIDO_COFINS, C.VL_VARIACAO_COFINS, C.CD_IMPOSTO_RETIDO_CSLL, C.VL_VARIACAO_CSLL " &
                "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS I INNER JOIN DBO.TBL_CME C ON C.CD_CME = I.CD_CME " &
                "WHERE I.CD_ENTRADA = ? AND (C.CD_IMPOSTO_RETIDO_IRRF IS NOT NULL OR C.CD_IMPOSTO_RETIDO_PIS IS NOT NULL " &
                "OR C.CD_IMPOSTO_RETIDO_COFINS IS NOT NULL OR C.CD_IMPOSTO_RETIDO_CSLL IS NOT NULL) ORDER BY I.CD_ITEM", CLng(Cd_Entrada)))
            If Natureza.Rows.Count = 0 Then Exit Sub

            Dim Base As Double = CDbl(Vl_Total)
            Dim Data As Date = CDate(Dt_Entrada)
            Dim Item As Long = CLng(Val(Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO", "CD_ENTRADA = " & CLng(Cd_Entrada))))

            Dim Tb As New ADODB.Recordset
            Tb.ActiveConnection = ConexaoBd.CnBanco
            Tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Tb.Open("SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO WHERE (CD_ENTRADA = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Tb.AddNew()
            Tb.Fields("CD_ENTRADA").Value = CLng(Cd_Entrada)
            Tb.Fields("CD_ITEM").Value = Item
            Dim Total_Pis_Cofins_Csll As Double = 0
            For Each Imposto As String In {"IRRF", "PIS", "COFINS", "CSLL"}
                Dim Codigo As Object = Natureza.Rows(0)("CD_IMPOSTO_RETIDO_" & Imposto)
                Dim Aliquota As Double = If(IsNumeric(Natureza.Rows(0)("VL_VARIACAO_" & Imposto)), CDbl(Natureza.Rows(0)("VL_VARIACAO_" & Imposto)), 0)
                If Not IsNumeric(Codigo) Then Aliquota = 0
                Dim Valor As Double = Math.Round(Base * Aliquota / 100, 2)
                Tb.Fields("CD_IMPOSTO_RETIDO_" & Imposto).Value = If(IsNumeric(Codigo), CObj(CLng(Codigo)), DBNull.Value)
                Tb.Fields("AL_" & Imposto).Value = Aliquota
                Tb.Fields("VL_BASE_CALCULO_" & Imposto).Value = If(Aliquota > 0, Base, 0)
                Tb.Fields("VL_" & Imposto).Value = Valor
                Tb.Fields("DT_PAGAMENTO_" & Imposto).Value = If(Aliquota > 0, CObj(Data), DBNull.Value)
                If Imposto <> "IRRF" Then Total_Pis_Cofins_Csll += Valor
            Next
            Tb.Fields("VL_TOTAL_PIS_COFINS_CSSL").Value = Total_Pis_Cofins_Csll
            Tb.Fields("VL_CONTABIL").Value = Base
            Tb.Fields("CD_USUARIO").Value = CLng(Codigo_Usuario)
            Tb.Fields("CD_USUARIOAT").Value = CLng(Codigo_Usuario)
            Tb.Fields("DT_ATUALIZACAO").Value = Now
            Tb.Update()
            Tb.Close()

            GravarMD5("CD_ENTRADA = " & CLng(Cd_Entrada) & " AND CD_ITEM = " & Item, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_RETIDO")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, If(Formulario Is Nothing, "", Formulario.Name), Nothing)
        End Try
    End Sub

End Module

Partial Public Module Procedures

    ''' <summary>
    ''' Apportions the TEF fee launched in the bank account (a daily launch,
    ''' TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS) to its cost centre and management account:
    ''' one line of TBL_CUSTOS_DESDOBRADOS of origin 5, as the daily launches write theirs, for the
    ''' whole value (100%), dated as the launch.
    ''' </summary>
    Public Sub DesdobrarCustosTarifaTEF(ByVal Parametros As Mivorio.Empresarial.Dominio.ObjetosDeValor.Financeiro.ParametrosDesdobrarTarifaTEF)
        Dim Item As Long = CLng(Val(Busca_MaxItem("CD_ITEM", "DBO.TBL_CUSTOS_DESDOBRADOS", "CD_LANCAMENTO = " & Parametros.codigoLancamento & " AND CD_ORIGEM = 5")))
        Executar_Consulta("INSERT INTO DBO.TBL_CUSTOS_DESDOBRADOS (CD_LANCAMENTO, CD_ORIGEM, CD_ITEM, DS_NOME_FORMULARIO, CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, " &
                          "CD_CENTRO_CUSTO, DT_LANCAMENTO, DT_COMPETENCIA, NR_PERCENTUAL, VL_CUSTO, DT_ATUALIZACAO, DT_CADASTRO, DT_PAGAMENTO, CD_CONTA_GERENCIAL) " &
                          "SELECT CD_LANCAMENTO, 5, ?, 'frm_Financeiro_Lancamentos_Diarios', ?, ?, ?, ?, DT_LANCAMENTO, DT_LANCAMENTO, 100, ?, GETDATE(), GETDATE(), DT_LANCAMENTO, ? " &
                          "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_LANCAMENTO = ?",
                          Item, CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(Codigo_Empresa), CLng(Parametros.centroCusto),
                          CDbl(Parametros.valorDesdobramento), CLng(Parametros.contaGerencial), CLng(Parametros.codigoLancamento))
    End Sub

End Module
