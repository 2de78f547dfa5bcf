' Searches that single screens open and no file held, over the search screen Pesquisa_Lista.

''' <summary>
''' The branch's active CREA prescription registrations (TBL_EMPRESAS_FILIAIS_RECEITAS_CREA); the
''' prescriptions screen reads the chosen CD_RECEITA from Codigo_Pesquisado.
''' </summary>
Public Class frm_PesqFilial_Receita_Crea
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Receitas CREA da Filial", "CD_RECEITA", "DS_NOME_RESPONSAVEL")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Valores.Add(Codigo_Filial)
        Return "SELECT R.*, E.DS_ENTIDADE AS DS_NOME_RESPONSAVEL FROM DBO.TBL_EMPRESAS_FILIAIS_RECEITAS_CREA R LEFT JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = R.CD_RESPONSAVEL" &
               " WHERE R.CD_FILIAL = ? AND R.X_INATIVA = 0 ORDER BY R.CD_RECEITA"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The contacts that have an e-mail (SEL_ENTIDADES_CONTATOS, with their entity's name): the chosen
''' address is added to frm_Email's recipients (txt_Destinatario) or, opened for the blind copy
''' (frm_Nome suffix _Copia_Oculta), to txt_Copia_Oculta, separated by ";".
''' </summary>
Public Class frm_PesqEmail_Contatos
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de E-mails dos Contatos", "DS_EMAIL", "DS_CONTATO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT C.DS_CONTATO, C.DS_EMAIL, E.DS_ENTIDADE FROM DBO.SEL_ENTIDADES_CONTATOS C LEFT JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = C.CD_ENTIDADE" &
               " WHERE ISNULL(C.DS_EMAIL, '') <> '' ORDER BY C.DS_CONTATO"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If Chamou Is Nothing Then Exit Sub
        Dim Campo = Chamou.Controls.Find(If(Nome_Chamou.EndsWith("_Copia_Oculta"), "txt_Copia_Oculta", "txt_Destinatario"), True).FirstOrDefault()
        If Campo Is Nothing Then Exit Sub
        Dim Email As String = Convert.ToString(Linha_Escolhida.Cells("DS_EMAIL").Value)
        Campo.Text = If(Trim(Campo.Text) = "", Email, Trim(Campo.Text).TrimEnd(";"c) & ";" & Email)
    End Sub
End Class

''' <summary>The current-account transfers of the company (SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS); the transfer screen loads the chosen Codigo_Pesquisado.</summary>
Public Class frm_PesqFinanceiro_Conta_Corrente_Transferencias
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Transferências entre Contas Correntes", "CD_TRANSFERENCIA", "CD_TRANSFERENCIA")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Valores.Add(Codigo_Empresa)
        Return "SELECT * FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS WHERE CD_EMPRESA = ? ORDER BY CD_TRANSFERENCIA DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The crops (TBL_MATERIAIS_AGROTOXICOS_CULTURAS) of the pesticide in Codigo_Pesquisado, as the
''' prescription screen hands it; the chosen crop's CD_ITEM goes back in Codigo_Pesquisado.
''' </summary>
Public Class frm_PesqMateriais_Agrotoxicos_Cultura
    Inherits Pesquisa_Lista

    Private Material As Long

    Public Sub New()
        MyBase.New("Pesquisa de Culturas do Agrotóxico", "CD_ITEM", "DS_CULTURA")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        If IsNumeric(Codigo_Pesquisado) AndAlso CLng(Codigo_Pesquisado) > 0 Then Material = CLng(Codigo_Pesquisado)
        Valores.Add(Material)
        Return "SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE CD_MATERIAL = ? ORDER BY CD_ITEM"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The open advances of the entity shown on the opener (its lbl_Cod) by current account
''' (SEL_ENTIDADES_ADIANTAMENTOS: outflows minus inflows, accounts with a balance), in the
''' current branch.
''' </summary>
Public Class frm_PesqAdiantamentos_Entidade
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Adiantamentos da Entidade", "CD_CONTA_CORRENTE_ENTRADA", "DS_CONTA_CORRENTE_ENTRADA")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Entidade = Valor_Chamou("lbl_Cod")
        If Entidade = "" Then Return Nothing
        Valores.AddRange({Codigo_Empresa, Codigo_Filial, CLng(Entidade)})
        Return "SELECT CD_CONTA_CORRENTE_ENTRADA, CD_FILIAL, DS_CONTA_CORRENTE_ENTRADA, ABS(ISNULL(SUM(VL_SAIDA), 0) - ISNULL(SUM(VL_ENTRADA), 0)) AS VL_SALDO" &
               " FROM DBO.SEL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = ? AND CD_FILIAL = ? AND CD_ENTIDADE = ?" &
               " GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_FILIAL, DS_CONTA_CORRENTE_ENTRADA HAVING ISNULL(SUM(VL_SAIDA), 0) - ISNULL(SUM(VL_ENTRADA), 0) <> 0"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>The ledger accounts generated for the entity shown on the opener (its lbl_Cod), in the company (SEL_ENTIDADES_CONTA_CONTABEIS).</summary>
Public Class frm_PesqContas_Contabeis_Entidades
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Contas Contábeis da Entidade", "CD_ENTIDADE", "CD_ENTIDADE")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Entidade = Valor_Chamou("lbl_Cod")
        If Entidade = "" Then Return Nothing
        Valores.AddRange({CLng(Entidade), Codigo_Empresa})
        Return "SELECT * FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS WHERE CD_ENTIDADE = ? AND CD_EMPRESA = ?"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The lots of the opener's product (its txt_Produto) that have stock in the branch
''' (SEL_MATERIAIS_ESTOQUE_LOTES); the chosen lot goes to the opener's txt_Lote, which looks its
''' name up.
''' </summary>
Public Class frm_PesqLotes_Estoque
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Lotes em Estoque", "CD_LOTE", "CD_LOTE")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Lote"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Produto = Valor_Chamou("txt_Produto")
        If Produto = "" Then Return Nothing
        Valores.AddRange({CLng(Produto), Codigo_Empresa, Codigo_Filial})
        Return "SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_LOTES WHERE CD_MATERIAL = ? AND CD_EMPRESA = ? AND CD_FILIAL = ? ORDER BY CD_LOTE"
    End Function
End Class

''' <summary>The markup history (TBL_MATERIAIS_HISTORICO_MARKUP) of the product shown on the materials screen (its txt_Codigo), newest first.</summary>
Public Class frm_PesqMateriais_Historico_Markup
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Histórico de Markup do Produto", "CD_MATERIAL", "DS_MOTIVO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Produto = Valor_Chamou("txt_Codigo")
        If Produto = "" Then Return Nothing
        Valores.Add(CLng(Produto))
        Return "SELECT * FROM DBO.TBL_MATERIAIS_HISTORICO_MARKUP WHERE CD_MATERIAL = ? ORDER BY DT_ATUALIZACAO DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>The history of the technical sheet (TBL_MATERIAIS_HISTORICO_FICHA_TECNICA) of the product shown on the opener (the materials screen's txt_Codigo, the technical sheet's ed_Material), newest first.</summary>
Public Class frm_PesqMateriais_Historico_Ficha_Tecnica
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Histórico da Ficha Técnica do Produto", "CD_MATERIAL_FICHA_TECNICA", "NR_DOCUMENTO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Produto = Valor_Chamou("txt_Codigo", "ed_Material")
        If Produto = "" Then Return Nothing
        Valores.Add(CLng(Produto))
        Return "SELECT * FROM DBO.TBL_MATERIAIS_HISTORICO_FICHA_TECNICA WHERE CD_MATERIAL = ? ORDER BY DT_ATUALIZACAO DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The CRM's e-mail accounts (TBL_CONTAS of the CRM database, on CnBanco_CRM, as the user's
''' accesses screen validates them); the chosen account goes to its txt_Email_CRM / lbl_Email_CRM.
''' </summary>
Public Class frm_PesqConta_Email_CRM
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Contas de E-mail do CRM", "CD_CONTA", "DS_NOME_EXIBICAO")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Email_CRM"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Return "SELECT CD_CONTA, DS_NOME_EXIBICAO FROM DBO.TBL_CONTAS ORDER BY DS_NOME_EXIBICAO"
    End Function

    Protected Overrides Function Ler_Linhas(ByVal Sql As String, ByVal Valores As List(Of Object)) As DataTable
        Dim Rs As New ADODB.Recordset
        Rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Rs.Open(Sql, ConexaoBd.CnBanco_CRM, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Return Tabela_Recordset(Rs)
    End Function
End Class

''' <summary>
''' The branch's finished PDV sales (SEL_PDV, status 2); the chosen sale's coupon and printer go to
''' the delivery check's txt_NrCupom and txt_Impressora, from which it loads the coupon.
''' </summary>
Public Class frm_PesqPDV
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Cupons Fiscais", "NR_CUPOM_FISCAL", "DS_ENTIDADE")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Valores.AddRange({Codigo_Empresa, Codigo_Filial})
        Return "SELECT * FROM DBO.SEL_PDV WHERE CD_EMPRESA = ? AND CD_FILIAL = ? AND CD_STATUS = 2 ORDER BY NR_CUPOM_FISCAL DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        If Chamou Is Nothing Then Exit Sub
        Dim Cupom = Chamou.Controls.Find("txt_NrCupom", True).FirstOrDefault()
        Dim Impressora = Chamou.Controls.Find("txt_Impressora", True).FirstOrDefault()
        If Cupom IsNot Nothing Then Cupom.Text = Convert.ToString(Linha_Escolhida.Cells("NR_CUPOM_FISCAL").Value)
        If Impressora IsNot Nothing Then Impressora.Text = Convert.ToString(Linha_Escolhida.Cells("CD_IMPRESSORA").Value)
    End Sub
End Class

''' <summary>The branch's electronic content declarations (SEL_DCE); the DC-e screen loads the chosen CD_LANCAMENTO from Codigo_Pesquisado.</summary>
Public Class frm_PesqDce
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Declarações de Conteúdo", "CD_LANCAMENTO", "CD_LANCAMENTO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Valores.AddRange({Codigo_Empresa, Codigo_Filial})
        Return "SELECT * FROM DBO.SEL_DCE WHERE CD_EMPRESA = ? AND CD_FILIAL = ? ORDER BY CD_LANCAMENTO DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The advance payments of the customer of the opener (SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS: its
''' txtCliente or lbl_Cod). Opened from an invoice's advances (its txtLancamento), it lists the
''' customer's advances not yet used, and the chosen one is linked to the invoice (CD_LCTO_SAIDA,
''' X_BAIXADO), as unlinking clears them; totalAdicionado is what the invoice already uses.
''' </summary>
Public Class frm_PesqPagamentosAntecipados_Entidade
    Inherits Pesquisa_Lista

    ''' <summary>The advances already linked to the invoice, shown with the list.</summary>
    Public totalAdicionado As Decimal

    Public Sub New()
        MyBase.New("Pagamentos Antecipados do Cliente", "CD_LCTO_TRANSFERENCIA", "DT_LANCAMENTO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Cliente = Valor_Chamou("txtCliente", "lbl_Cod")
        If Cliente = "" Then Return Nothing
        Valores.Add(CLng(Cliente))
        Me.Text = "Pagamentos Antecipados do Cliente - Já Vinculado: " & Format(totalAdicionado, "#,##0.00")
        Dim Nota = Valor_Chamou("txtLancamento")
        Return "SELECT * FROM DBO.SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS WHERE CD_ENTIDADE = ?" &
               If(Nota = "", "", " AND CD_LCTO_SAIDA IS NULL AND X_BAIXADO = 0") & " ORDER BY DT_LANCAMENTO DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
        Dim Nota = Valor_Chamou("txtLancamento")
        If Nota = "" Then Exit Sub
        Executar_Consulta("UPDATE DBO.TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS SET CD_LCTO_SAIDA = ?, X_BAIXADO = 1 WHERE CD_LCTO_TRANSFERENCIA = ?",
                          CLng(Nota), CLng(Linha_Escolhida.Cells("CD_LCTO_TRANSFERENCIA").Value))
    End Sub
End Class

''' <summary>
''' The sales invoices generated for the contract of the row chosen on the contracts' invoicing
''' screen (its dgv_Contratos), from TBL_CONTRATOS_GESTAO_NOTAS with the invoice's data.
''' </summary>
Public Class frm_PesqContratos_Gestao_NF_Vinculadas
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Notas Fiscais Vinculadas ao Contrato", "CD_LANCAMENTO", "DS_CLIENTE")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Grade_Contratos = If(Chamou Is Nothing, Nothing, TryCast(Chamou.Controls.Find("dgv_Contratos", True).FirstOrDefault(), DataGridView))
        If Grade_Contratos Is Nothing OrElse Grade_Contratos.CurrentRow Is Nothing OrElse Not IsNumeric(Grade_Contratos.CurrentRow.Cells("CD_CONTRATO").Value) Then Return Nothing
        Valores.Add(CLng(Grade_Contratos.CurrentRow.Cells("CD_CONTRATO").Value))
        Return "SELECT F.CD_LANCAMENTO, F.NR_DOCUMENTO, F.DT_EMISSAO, F.DS_CLIENTE, F.VL_TOTAL FROM DBO.TBL_CONTRATOS_GESTAO_NOTAS N" &
               " INNER JOIN DBO.SEL_NOTAS_FATURAMENTO F ON F.CD_LANCAMENTO = N.CD_LANCAMENTO_FATURAMENTO WHERE N.CD_CONTRATO = ? ORDER BY F.DT_EMISSAO DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The history of situations (TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO) of the instalment
''' chosen in the settlement screen's receivables grid (its _CD_LANCAMENTO and NR_PARCELA), newest first.
''' </summary>
Public Class frm_PesqFinanceiro_Titulos_AReceber_Parcelas_Historico
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Histórico de Situações da Parcela", "NR_PARCELA", "DS_SITUACAO")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Titulos = If(Chamou Is Nothing, Nothing, TryCast(Chamou.Controls.Find("dgv_Contas_AReceber", True).FirstOrDefault(), DataGridView))
        If Titulos Is Nothing OrElse Titulos.CurrentRow Is Nothing Then Return Nothing
        Valores.Add(CLng(Titulos.CurrentRow.Cells("_CD_LANCAMENTO").Value))
        Valores.Add(CLng(Titulos.CurrentRow.Cells("NR_PARCELA").Value))
        Return "SELECT H.CD_LANCAMENTO, H.NR_PARCELA, H.DT_ATUALIZOU_SITUACAO, H.DS_SITUACAO, U.DS_LOGIN FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO H" &
               " LEFT JOIN DBO.TBL_USUARIOS U ON U.CD_CODUSUARIO = H.CD_USUARIO WHERE H.CD_LANCAMENTO = ? AND H.NR_PARCELA = ? ORDER BY H.DT_ATUALIZOU_SITUACAO DESC"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The serial numbers recorded for the purchase-invoice item open in frm_NotaFiscal_Entrada_Itens
''' (SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE by its ed_Entrada and ed_Item):
''' frm_NotaFiscal_Entrada_Itens_Numero_Serie's own search, which loads the chosen CD_ID from
''' Codigo_Pesquisado.
''' </summary>
Public Class frm_PesqNotaFiscal_Entrada_Itens_Numero_Serie
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Números de Série da Nota Fiscal de Entrada", "CD_ID", "DS_NR_SERIE")
    End Sub

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        If Not IsNumeric(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text) OrElse Not IsNumeric(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) Then Return Nothing
        Valores.Add(CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text))
        Valores.Add(CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text))
        Return "SELECT CD_ID, CD_ITEM, CD_MATERIAL, DS_MATERIAL, DS_NR_SERIE, NR_CNPJ_IMPORTADOR, DS_OBS FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE" &
               " WHERE CD_ENTRADA = ? AND CD_ITEM = ? ORDER BY DS_NR_SERIE"
    End Function

    Protected Overrides Sub Devolver(ByVal Linha_Escolhida As DataGridViewRow)
    End Sub
End Class

''' <summary>
''' The import-declaration additions of the invoice open in frm_Outras_Notas_Replicacao_Declaracao_Adicao
''' (SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES by its ed_Nota): the chosen CD_ID goes to its
''' txt_Adicao and the addition number to lbl_Adicao, as its txt_Adicao validation reads them.
''' </summary>
Public Class frm_PesqOutras_Notas_Replicacao_Declaracao_Adicao
    Inherits Pesquisa_Lista

    Public Sub New()
        MyBase.New("Pesquisa de Adições da Declaração de Importação", "CD_ID", "NR_ADICAO")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Adicao"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        Dim Nota = Valor_Chamou("ed_Nota")
        If Nota = "" Then Return Nothing
        Valores.Add(CLng(Nota))
        Return "SELECT DISTINCT CD_ID, NR_ADICAO, NR_ADICAO_SEQUENCIAL, CD_FABRICANTE FROM DBO.SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES" &
               " WHERE CD_NOTA = ? ORDER BY NR_ADICAO, NR_ADICAO_SEQUENCIAL"
    End Function
End Class
