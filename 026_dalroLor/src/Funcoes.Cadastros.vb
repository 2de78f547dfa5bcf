Imports System.Reflection

Partial Public Module Funcoes

#Region "CONSULTAS COM PARÂMETROS"

    ''' <summary>
    ''' Primeira coluna da primeira linha de Executar_Consulta (valores nas marcas "?"); Nothing sem linha ou com valor nulo.
    ''' </summary>
    Public Function Busca_Valor_Parametros(ByVal Sql As String, ByVal ParamArray Valores() As Object) As Object
        Dim Tb As ADODB.Recordset = Executar_Consulta(Sql, Valores)
        Dim Valor As Object = Nothing
        If Tb.RecordCount > 0 AndAlso Not IsDBNull(Tb.Fields(0).Value) Then Valor = Tb.Fields(0).Value
        Tb.Close()
        Return Valor
    End Function

#End Region

#Region "FILTROS POR FILIAL"

    ''' <summary>
    ''' Condição (com o seu " AND") que deixa só as entidades da filial logada: DS_FILIAL_ENTIDADE
    ''' vazio vale para todas; senão a filial deve estar na lista separada por ";".
    ''' </summary>
    Public Function Get_Filtro_Entidade_Filial(ByVal Formulario As Form) As String
        Return " AND (DS_FILIAL_ENTIDADE IS NULL OR DS_FILIAL_ENTIDADE = '' OR DS_FILIAL_ENTIDADE = '" & Codigo_Filial &
               "' OR DS_FILIAL_ENTIDADE LIKE '%;" & Codigo_Filial & "' OR DS_FILIAL_ENTIDADE LIKE '" & Codigo_Filial & ";%' OR DS_FILIAL_ENTIDADE LIKE '%;" & Codigo_Filial & ";%')"
    End Function

    ''' <summary>
    ''' Condição (com o seu " AND") que deixa só os materiais da filial logada: CD_FILIAL_MATERIAL
    ''' nulo vale para todas; senão a filial deve estar na lista separada por ";".
    ''' </summary>
    Public Function Get_Filtro_Material_Filial(ByVal Formulario As Form) As String
        Return " AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
               "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
    End Function

#End Region

#Region "CADASTROS"

    ''' <summary>
    ''' True quando a unidade do material está marcada como inteira (X_INTEIRA): a quantidade não
    ''' aceita fração.
    ''' </summary>
    Public Function Get_Unidade_Inteira(ByVal Codigo_Material As Object) As Boolean
        Try
            If Not IsNumeric(Codigo_Material) Then Return False
            Dim Inteira As Object = Busca_Valor_Parametros("SELECT U.X_INTEIRA FROM DBO.TBL_MATERIAIS M INNER JOIN DBO.TBL_MATERIAIS_UNIDADE U ON U.CD_UNIDADE = M.CD_UNIDADE WHERE M.CD_MATERIAL = ?", CLng(Codigo_Material))
            Return Inteira IsNot Nothing AndAlso CBool(Inteira)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True quando Tabela já tem um registro com Campo igual a Codigo; Cod_Empresa maior que 0
    ''' restringe a busca à empresa (tabelas com CD_EMPRESA).
    ''' </summary>
    Public Function Verifica_Existe(ByVal Codigo As String, ByVal Tabela As String, ByVal Campo As String, Optional ByVal Cod_Empresa As Long = 0) As Boolean
        Try
            If Trim(Codigo) = "" Then Return False
            Dim Sql As String = "SELECT COUNT(*) FROM DBO." & Replace(Tabela, "DBO.", "") & " WHERE " & Campo & " = ?"
            If Cod_Empresa > 0 Then Return CLng(Busca_Valor_Parametros(Sql & " AND CD_EMPRESA = ?", Codigo, Cod_Empresa)) > 0
            Return CLng(Busca_Valor_Parametros(Sql, Codigo)) > 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Marca Campo com erro quando o valor já está em outra linha da grade (coluna Coluna, CD_ID
    ''' diferente de Cd_ID) e a configuração não permite item repetido: X_Permitir_Item_Duplicado_Entrada
    ''' nas entradas (X_Entrada), X_Permitir_Item_Duplicado nas demais telas.
    ''' </summary>
    Public Sub Verifica_Permite_Item_Duplicado(ByVal Cd_ID As String, ByVal Campo As Control, ByVal Coluna As String, ByVal Grade As DataGridView, Optional ByVal X_Entrada As Boolean = False)
        Try
            If If(X_Entrada, X_Permitir_Item_Duplicado_Entrada, X_Permitir_Item_Duplicado) Then Exit Sub
            If Trim(Campo.Text) = "" Then Exit Sub

            For Each Linha As DataGridViewRow In Grade.Rows
                If Linha.IsNewRow Then Continue For
                If CStr(If(Linha.Cells(Coluna).Value, "")) = Trim(Campo.Text) AndAlso CStr(If(Linha.Cells("CD_ID").Value, "")) <> Cd_ID Then
                    Provider_Erro(frm_Principal.ErrorProvider, Campo, "Item já Informado na Linha " & (Linha.Index + 1) & ".", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' True quando a empresa logada gera a conta contábil das entidades automaticamente
    ''' (TBL_EMPRESAS.X_GERA_CONTA_CTB_AUTOMATICA).
    ''' </summary>
    Public Function Verifica_Empresa_Gera_Conta_Ctb_Automatica() As Boolean
        Try
            Dim Gera As Object = Busca_Valor_Parametros("SELECT X_GERA_CONTA_CTB_AUTOMATICA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = ?", Codigo_Empresa)
            Return Gera IsNot Nothing AndAlso CBool(Gera)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

#End Region

#Region "VENDAS"

    ''' <summary>
    ''' Com X_Validar_Entidades_Especificas_Material, um material que tem entidades específicas
    ''' (TBL_MATERIAIS_ENTIDADES_ESPECIFICAS) só é vendido a elas: para outra entidade avisa e devolve
    ''' False. Material sem lista, código não numérico ou validação desligada devolvem True.
    ''' </summary>
    Public Function Get_Entidade_Especifica(ByVal Cod_Material As Object, ByVal Cod_Entidade As Object) As Boolean
        Try
            If Not X_Validar_Entidades_Especificas_Material Then Return True
            If Not IsNumeric(Cod_Material) OrElse Not IsNumeric(Cod_Entidade) Then Return True

            Dim Total As Long = CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_MATERIAIS_ENTIDADES_ESPECIFICAS WHERE CD_MATERIAL = ?", CLng(Cod_Material)))
            If Total = 0 Then Return True

            If CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_MATERIAIS_ENTIDADES_ESPECIFICAS WHERE CD_MATERIAL = ? AND CD_ENTIDADE = ?", CLng(Cod_Material), CLng(Cod_Entidade))) > 0 Then Return True

            MsgBox("Produto Liberado Somente para Entidades Específicas!" & vbNewLine &
                   "Verifique as Entidades Específicas do Produto.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Condição (com o seu " AND") da pesquisa de materiais para a entidade: com
    ''' X_Validar_Entidades_Especificas_Material só os materiais sem entidades específicas ou com a
    ''' entidade entre elas; "" com a validação desligada.
    ''' </summary>
    Public Function Get_Entidade_Especifica_Filtro(ByVal Cod_Entidade As Object) As String
        If Not X_Validar_Entidades_Especificas_Material Then Return ""
        Dim Entidade As Long = If(IsNumeric(Cod_Entidade), CLng(Cod_Entidade), 0)
        Return " AND (CD_MATERIAL NOT IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_ENTIDADES_ESPECIFICAS)" &
               " OR CD_MATERIAL IN (SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS_ENTIDADES_ESPECIFICAS WHERE CD_ENTIDADE = " & Entidade & "))"
    End Function

    ''' <summary>
    ''' Condição (com o seu " AND") que deixa ao usuário vendedor só as entidades dele: vendedor do
    ''' cadastro (TBL_ENTIDADES.CD_VENDEDOR) ou um dos vendedores da entidade (TBL_ENTIDADES_VENDEDORES).
    ''' As subconsultas escrevem cd_entidade em minúsculas: quem troca "CD_ENTIDADE" por outra coluna
    ''' (CD_CLIENTE) muda só a coluna de fora.
    ''' </summary>
    Public Function Verifica_Vendedores_Entidade() As String
        Return " AND (CD_ENTIDADE IN (SELECT E.cd_entidade FROM DBO.TBL_ENTIDADES E WHERE E.CD_VENDEDOR = " & Codigo_Usuario_Vendedor & ")" &
               " OR CD_ENTIDADE IN (SELECT V.cd_entidade FROM DBO.TBL_ENTIDADES_VENDEDORES V WHERE V.CD_VENDEDOR = " & Codigo_Usuario_Vendedor & "))"
    End Function

    ''' <summary>A carteira quando está ativa (TBL_FINANCEIRO_CARTEIRA.X_ATIVO); 0 quando não existe ou está inativa.</summary>
    Public Function ValidarCarteira(ByVal Cod_Carteira As Object) As Integer
        Try
            If Not IsNumeric(Cod_Carteira) Then Return 0
            Dim Codigo As Object = Busca_Valor_Parametros("SELECT CD_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = ? AND X_ATIVO = 1", CLng(Cod_Carteira))
            Return If(Codigo Is Nothing, 0, CInt(Codigo))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return 0
        End Try
    End Function

    ''' <summary>A forma de pagamento quando está ativa (TBL_FINANCEIRO_FORMAS_PAGAMENTO.X_ATIVO); 0 quando não existe ou está inativa.</summary>
    Public Function ValidarFormaDePagamento(ByVal Cod_Forma_Pagamento As Object) As Integer
        Try
            If Not IsNumeric(Cod_Forma_Pagamento) Then Return 0
            Dim Codigo As Object = Busca_Valor_Parametros("SELECT CD_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ? AND X_ATIVO = 1", CLng(Cod_Forma_Pagamento))
            Return If(Codigo Is Nothing, 0, CInt(Codigo))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Vendedor interno da configuração do usuário (CodigoVendedorInternoConfigUsuario): vai para o
    ''' txt_Vendedor da tela que pediu (frm_Chamou), quando ela está aberta, e é devolvido.
    ''' </summary>
    Public Function ObterVendedorInternoConfiguracaoDoUsuario() As Integer
        Try
            If CodigoVendedorInternoConfigUsuario <= 0 Then Return 0
            For Each Tela As Form In Application.OpenForms
                If Tela.Name = frm_Chamou Then
                    Dim Campos As Control() = Tela.Controls.Find("txt_Vendedor", True)
                    If Campos.Length > 0 Then Campos(0).Text = CStr(CodigoVendedorInternoConfigUsuario)
                    Exit For
                End If
            Next
            Return CInt(CodigoVendedorInternoConfigUsuario)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Avisa no campo do produto quando ele tem formas de pagamento autorizadas
    ''' (SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS) e a forma escolhida não é uma delas, como
    ''' Get_Carteira_Autorizada_Material faz com a carteira.
    ''' </summary>
    Public Sub Get_Forma_Pagamento_Autorizada_Material(ByVal Campo_Produto As Control, ByVal Cod_Forma_Pagamento As String)
        Try
            If Not IsNumeric(Campo_Produto.Text) OrElse Not IsNumeric(Cod_Forma_Pagamento) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Autorizada."
            Application.DoEvents()

            Dim Autorizadas As Long = CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE CD_MATERIAL = ?", CLng(Campo_Produto.Text)))
            If Autorizadas > 0 AndAlso CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE CD_MATERIAL = ? AND CD_FORMA_PAGAMENTO = ?", CLng(Campo_Produto.Text), CLng(Cod_Forma_Pagamento))) = 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, Campo_Produto, "Forma de Pagamento não Autorizada para o Produto Atual!", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Campo_Produto.FindForm().Name, ex)
        End Try
    End Sub

#End Region

#Region "TEXTOS E CLIENTES"

    ''' <summary>O texto sem acentos nem cedilha (nMivorio.Tools.MetodosExtensao.RemoveAcentos).</summary>
    Public Function RemoveAcentos(ByVal Texto As String) As String
        Return nMivorio.Tools.MetodosExtensao.RemoveAcentos(Texto)
    End Function

    ''' <summary>
    ''' False quando o cliente está com faturamento bloqueado (TBL_ENTIDADES.X_FATURAMENTO_BLOQUEADO)
    ''' e a forma de pagamento é a prazo, com verificação de crédito (X_VERIFICA_CREDITO); True nos
    ''' demais casos.
    ''' </summary>
    Public Function Get_Cliente_Bloqueado(ByVal Formulario As Form, ByVal Cod_Forma_Pagamento As Object, ByVal Cod_Cliente As Object) As Boolean
        Try
            If Not IsNumeric(Cod_Forma_Pagamento) OrElse Not IsNumeric(Cod_Cliente) Then Return True

            Dim Bloqueado As Object = Busca_Valor_Parametros("SELECT X_FATURAMENTO_BLOQUEADO FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ?", CLng(Cod_Cliente))
            If Bloqueado Is Nothing OrElse Not CBool(Bloqueado) Then Return True

            Dim A_Prazo As Object = Busca_Valor_Parametros("SELECT X_VERIFICA_CREDITO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", CLng(Cod_Forma_Pagamento))
            Return A_Prazo Is Nothing OrElse Not CBool(A_Prazo)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
            Return True
        End Try
    End Function

#End Region

#Region "PREÇOS, PARCELAS E CÓDIGOS"

    ''' <summary>True quando o cliente vende pelo preço de custo médio (SEL_CLIENTES.X_PRECO_VENDA_CUSTO_MEDIO).</summary>
    Public Function Get_Vender_Preco_Custo_Medio_Entidade(ByVal Cod_Entidade As Object) As Boolean
        Try
            If Not IsNumeric(Cod_Entidade) Then Return False
            Dim Custo_Medio As Object = Busca_Valor_Parametros("SELECT X_PRECO_VENDA_CUSTO_MEDIO FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = ?", CLng(Cod_Entidade))
            Return Custo_Medio IsNot Nothing AndAlso CBool(Custo_Medio)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parte da diferença de arredondamento que vai para a parcela da posição Posicao (1 = primeira):
    ''' com X_Primeira_Parcela a diferença toda fica na primeira; senão um centavo em cada uma das
    ''' primeiras parcelas até a diferença acabar (negativa tira um centavo).
    ''' </summary>
    Public Function CalcularValorAjusteParcela(ByVal Diferenca As Decimal, ByVal Posicao As Integer, ByVal X_Primeira_Parcela As Boolean) As Decimal
        If Diferenca = 0 Then Return 0
        If X_Primeira_Parcela Then Return If(Posicao = 1, Diferenca, 0)
        Dim Centavos As Integer = CInt(Math.Abs(Math.Round(Diferenca * 100)))
        Return If(Posicao <= Centavos, Math.Sign(Diferenca) * 0.01D, 0)
    End Function

    ''' <summary>
    ''' True para etiqueta de balança: código EAN-13 numérico iniciado por "2" (o código do produto
    ''' vem a partir do segundo dígito, com NR_DIGITOS_CODBARRA_BALANCA dígitos).
    ''' </summary>
    Public Function IsCodigoBalanca(ByVal Codigo As Object) As Boolean
        Dim Texto As String = Trim(CStr(If(Codigo, "")))
        Return Texto.Length = 13 AndAlso IsNumeric(Texto) AndAlso Texto.StartsWith("2")
    End Function

    ''' <summary>
    ''' Código do produto (CD_MATERIAL) a partir do que foi digitado: o próprio código, o código de
    ''' barras ou de identificação, ou o código dentro da etiqueta de balança (configuração do PDV da
    ''' filial); 0 quando nenhum produto é achado.
    ''' </summary>
    Public Function VerificarCodigoBarras(ByVal Codigo As String) As Integer
        Try
            Codigo = Trim(If(Codigo, ""))
            If Codigo = "" Then Return 0

            Dim Material As Object = Nothing
            If IsNumeric(Codigo) AndAlso Codigo.Length <= 10 Then
                Material = Busca_Valor_Parametros("SELECT CD_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(Codigo))
            End If
            If Material Is Nothing Then
                Material = Busca_Valor_Parametros("SELECT TOP 1 CD_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_CODBARRA = ? OR CD_IDENTIFICACAO = ?", Codigo, Codigo)
            End If
            If Material Is Nothing AndAlso IsCodigoBalanca(Codigo) Then
                Dim Digitos As Object = Busca_Valor_Parametros("SELECT NR_DIGITOS_CODBARRA_BALANCA FROM DBO.TBL_PDV_CONFIGURACOES WHERE CD_EMPRESA = ? AND CD_FILIAL = ?", Codigo_Empresa, Codigo_Filial)
                If IsNumeric(Digitos) AndAlso CInt(Digitos) > 0 Then Material = CLng(Mid(Codigo, 2, CInt(Digitos)))
            End If
            Return If(Material Is Nothing, 0, CInt(Material))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return 0
        End Try
    End Function

#End Region

#Region "CARTEIRA"

    ''' <summary>
    ''' Valor de venda que a carteira da tela usa (TBL_FINANCEIRO_CARTEIRA.NR_PADRAO_VALOR_VENDA: 0 não
    ''' configurado, 1 valor de venda, 2 valor de venda 2). Nr_Tela diz de qual tela vem a carteira:
    ''' 1 orçamento, 2 orçamento balcão, 3 pedido, 4 pedido balcão, 5 pedido rápido, 6 pré-venda,
    ''' 7 pré-venda simplificada, 8 nota fiscal, 9 nota fiscal simplificada.
    ''' </summary>
    Public Function Get_Valor_Venda_Carteira(ByVal Nr_Tela As Integer) As Integer
        Try
            Dim Carteira As String = ""
            Select Case Nr_Tela
                Case 1 : Carteira = frm_Orcamentos.txt_Carteira.Text
                Case 2 : Carteira = frm_Orcamentos_Balcao.txt_Carteira.Text
                Case 3 : Carteira = frm_Pedidos.txt_Carteira.Text
                Case 4 : Carteira = frm_Pedidos_Balcao.txt_Carteira.Text
                Case 5 : Carteira = frm_Pedidos_Rapido.txt_Carteira.Text
                Case 6 : Carteira = frm_Pre_Venda.txt_Carteira.Text
                Case 7 : Carteira = frm_Pre_Venda_Simplificado.txt_Carteira.Text
                Case 8 : Carteira = frm_Notas_Faturamento.txt_Carteira.Text
                Case 9 : Carteira = frm_Notas_Faturamento_Simplificado.txt_Carteira.Text
            End Select
            If Not IsNumeric(Carteira) Then Return 0

            Dim Padrao As Object = Busca_Valor_Parametros("SELECT NR_PADRAO_VALOR_VENDA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = ?", CLng(Carteira))
            Return If(IsNumeric(Padrao), CInt(Padrao), 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return 0
        End Try
    End Function

#End Region

#Region "FILIAL"

    ''' <summary>
    ''' True quando os dados adicionais da filial logada têm a integração SKC preenchida (servidor e
    ''' banco de dados SKC em TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS).
    ''' </summary>
    Public Function Verifica_Dados_Adicionais_Filial() As Boolean
        Try
            Return CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE CD_EMPRESA = ? AND CD_FILIAL = ?" &
                                               " AND ISNULL(DS_ENDERECO_SERVIDOR_SKC, '') <> '' AND ISNULL(DS_BANCO_DADOS_SKC, '') <> ''", Codigo_Empresa, Codigo_Filial)) > 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

#End Region

#Region "METRAGEM"

    ''' <summary>
    ''' Total do item: quantidade × metros quadrados × valor unitário quando o material calcula por
    ''' metro quadrado (X_CALCULA_METRO_QUADRADO) e a área foi calculada; senão quantidade × valor.
    ''' </summary>
    Public Function CalcularValorTotalMetragem(ByVal Cod_Material As Object, ByVal Metro_Quadrado As Decimal, ByVal Quantidade As Object, ByVal Valor_Unitario As Object) As Decimal
        Try
            Dim Qtde As Decimal = If(IsNumeric(Quantidade), CDec(Quantidade), 0D)
            Dim Valor As Decimal = If(IsNumeric(Valor_Unitario), CDec(Valor_Unitario), 0D)

            If Metro_Quadrado > 0 AndAlso IsNumeric(Cod_Material) Then
                Dim Por_Metro As Object = Busca_Valor_Parametros("SELECT X_CALCULA_METRO_QUADRADO FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(Cod_Material))
                If Por_Metro IsNot Nothing AndAlso CBool(Por_Metro) Then Return Qtde * Metro_Quadrado * Valor
            End If
            Return Qtde * Valor
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return 0
        End Try
    End Function

#End Region

#Region "FORMA DE PAGAMENTO AUTORIZADA"

    ''' <summary>
    ''' False só quando o produto tem formas de pagamento autorizadas
    ''' (SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS) e a forma escolhida não é uma delas; códigos não
    ''' numéricos passam.
    ''' </summary>
    Public Function X_Forma_Pagamento_Autorizada_Material(ByVal Formulario As Form, ByVal Codigo As Object, ByVal Cod_Forma_Pagamento As String) As Boolean
        Try
            If Not IsNumeric(Codigo) OrElse Not IsNumeric(Cod_Forma_Pagamento) Then Return True

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento Autorizada."
            Application.DoEvents()

            If CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE CD_MATERIAL = ?", CLng(Codigo))) = 0 Then Return True
            Return CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE CD_MATERIAL = ? AND CD_FORMA_PAGAMENTO = ?", CLng(Codigo), CLng(Cod_Forma_Pagamento))) > 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
            Return True
        End Try
    End Function

#End Region

#Region "REGRAS DE IMPOSTOS DA NATUREZA"

    ''' <summary>Visão dos itens e coluna do lançamento de cada origem das regras de impostos.</summary>
    Private Function Itens_Origem_Regra(ByVal Nr_Origem As Long, ByRef Chave As String) As String
        Select Case Nr_Origem
            Case 0 : Chave = "CD_ENTRADA" : Return "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS"
            Case 1 : Chave = "CD_LANCAMENTO" : Return "SEL_NOTAS_FATURAMENTO_ITENS"
            Case 2 : Chave = "CD_NOTA" : Return "SEL_NOTAS_EMITIDAS_ITENS"
            Case 3 : Chave = "CD_PEDIDO" : Return "SEL_PEDIDOS_ITENS"
            Case 5 : Chave = "CD_ORCAMENTO" : Return "SEL_ORCAMENTOS_ITENS"
            Case 6 : Chave = "CD_ORDEM_COMPRA" : Return "SEL_COMPRAS_ORDEM_COMPRA_ITENS"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Aplica ao item as regras de cálculo da natureza (colunas DS_REGRA_* da visão dos itens, com
    ''' os "@" tirados): bases de ICMS, ICMS ST, IPI e PIS, valores de IPI, ICMS e ICMS ST e receita
    ''' de PIS/COFINS. Origem: 0 entrada, 1 nota fiscal, 2 outras notas, 3 pedido, 5 orçamento,
    ''' 6 ordem de compra.
    ''' </summary>
    Public Sub Regra_Calculo_Impostos(ByVal Formulario As Form, ByVal Cod_Lancamento As Object, ByVal Cod_Item As Object,
                                      Optional ByVal Nr_Origem As Long = 1, Optional ByVal isIgnorarAcoesEmpresarial As Boolean = False)
        Try
            Dim Chave As String = ""
            Dim Visao As String = Itens_Origem_Regra(Nr_Origem, Chave)
            If Visao = "" OrElse Not IsNumeric(Cod_Lancamento) OrElse Not IsNumeric(Cod_Item) Then Exit Sub

            Dim Itens As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO." & Visao & " WHERE " & Chave & " = ? AND CD_ITEM = ?", CLng(Cod_Lancamento), CLng(Cod_Item))
            If Itens.RecordCount > 0 Then Aplicar_Regras_Impostos_Item(Itens, CStr(Cod_Lancamento), Nr_Origem)
            Itens.Close()

            Atualizar_Menu_Status("Pronto.", isIgnorarAcoesEmpresarial)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
        End Try
    End Sub

    ''' <summary>Aplica as regras de impostos da natureza (Regra_Calculo_Impostos) a todos os itens do lançamento.</summary>
    Public Sub Verifica_Regra_Impostos(ByVal Formulario As Form, ByVal Cod_Lancamento As Object, Optional ByVal Nr_Origem As Long = 1)
        Try
            Dim Chave As String = ""
            Dim Visao As String = Itens_Origem_Regra(Nr_Origem, Chave)
            If Visao = "" OrElse Not IsNumeric(Cod_Lancamento) Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Regras de Impostos."
            Application.DoEvents()

            Dim Itens As ADODB.Recordset = Executar_Consulta("SELECT * FROM DBO." & Visao & " WHERE " & Chave & " = ? ORDER BY CD_ITEM", CLng(Cod_Lancamento))
            While Not Itens.EOF
                Aplicar_Regras_Impostos_Item(Itens, CStr(Cod_Lancamento), Nr_Origem)
                Itens.MoveNext()
            End While
            Itens.Close()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Formulario.Name, ex)
        End Try
    End Sub

    Private Sub Aplicar_Regras_Impostos_Item(ByVal Item As ADODB.Recordset, ByVal Cod_Lancamento As String, ByVal Nr_Origem As Long)
        Dim Colunas As New List(Of String)
        For i As Integer = 0 To Item.Fields.Count - 1
            Colunas.Add(UCase(Item.Fields(i).Name))
        Next
        Dim Valor = Function(Coluna As String) As Object
                        Return If(Colunas.Contains(Coluna), Item.Fields(Coluna).Value, DBNull.Value)
                    End Function
        Dim Regra = Function(Coluna As String) As String
                        Dim Texto As Object = Valor(Coluna)
                        Return If(IsDBNull(Texto), "", Replace(CStr(Texto), "@", ""))
                    End Function

        Dim Cod_Item As String = CStr(Item.Fields("CD_ITEM").Value)
        Dim Pauta As Object = Valor("VL_VALOR_PAUTA")

        RegraCalculoImpostosAtualizarValorBaseIcmsRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_BASE_ICMS"), Pauta)
        RegraCalculoImpostosAtualizarValorBaseIcmsSubstituicaoTributariaRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_BASE_ICMSST"), Pauta)
        RegraCalculoImpostosAtualizarValorBaseIpiRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_BASE_IPI"), Pauta)
        If Regra("DS_REGRA_BASE_PIS") <> "" Then RegraCalculoImpostosAtualizarValorBasePisRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_BASE_PIS"), Item)
        RegraCalculoImpostosAtualizarValorIpiRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_VALOR_IPI"), Pauta)
        RegraCalculoImpostosAtualizarValorIcmsRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_VALOR_ICMS"), Pauta, Valor("X_ICMS_TOTAL_NF"))
        RegraCalculoImpostosAtualizarValorIcmsSubstituicaoTributariaRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_VALOR_ICMSST"), Pauta)
        RegraCalculoImpostosAtualizarValorReceitaPisCofinsRegraNatureza(Cod_Lancamento, Cod_Item, Nr_Origem, Regra("DS_REGRA_RECEITA_PIS_COFINS"))
    End Sub

#End Region

#Region "LIMITE DE CRÉDITO"

    ''' <summary>
    ''' True quando o cliente tem crédito para o documento: formas de pagamento sem verificação de
    ''' crédito (X_VERIFICA_CREDITO) passam; nas demais o valor do documento deve caber no saldo do
    ''' limite (Get_Saldo_Limite_Credito: limite da análise de crédito menos parcelas e cheques em
    ''' aberto). Com X_Mensagem avisa quando não cabe. Tabela, Origem e Codigo dizem de que documento
    ''' se trata (o aviso mostra o código).
    ''' </summary>
    Public Function Verifica_Limite_Credito(ByVal X_Mensagem As Boolean, ByVal Cod_Forma_Pagamento As Object, ByVal Cod_Entidade As Object, ByVal Vl_Documento As Object,
                                            ByVal Tabela As String, ByVal Origem As Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento, ByVal Codigo As Object,
                                            Optional ByVal Ds_Complemento As String = "") As Boolean
        Try
            If Not IsNumeric(Cod_Forma_Pagamento) OrElse Not IsNumeric(Cod_Entidade) Then Return True

            Dim Verifica As Object = Busca_Valor_Parametros("SELECT X_VERIFICA_CREDITO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = ?", CLng(Cod_Forma_Pagamento))
            If Verifica Is Nothing OrElse Not CBool(Verifica) Then Return True

            Dim Saldo As String = ""
            Get_Saldo_Limite_Credito(CStr(Cod_Entidade), Saldo)
            Dim Valor As Double = If(IsNumeric(Vl_Documento), CDbl(Vl_Documento), 0)
            If Valor <= CDbl(Saldo) Then Return True

            If X_Mensagem Then
                MsgBox("LIMITE DE CRÉDITO INSUFICIENTE!" & vbNewLine &
                       "Saldo do Limite: " & Format(CDbl(Saldo), "Standard") & vbNewLine &
                       "Valor do Documento" & If(IsNumeric(Codigo), " " & CStr(Codigo), "") & ": " & Format(Valor, "Standard") &
                       If(Trim(Ds_Complemento) <> "", vbNewLine & Ds_Complemento, ""), MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If
            Return False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

#End Region

#Region "CNAE"

    ''' <summary>Só os dígitos do código CNAE ("6201-5/01" dá "6201501"); "0" quando não há nenhum.</summary>
    Public Function ObterCodigoCnaeFormatado(ByVal Codigo_Cnae As Object) As String
        Dim Digitos As String = New String(CStr(If(IsDBNull(Codigo_Cnae), "", If(Codigo_Cnae, ""))).Where(Function(c) Char.IsDigit(c)).ToArray())
        Return If(Digitos = "", "0", Digitos)
    End Function

#End Region

#Region "ENTIDADES ESTRANGEIRAS"

    ''' <summary>Grava o registro internacional gerado (código da entidade com 11 dígitos) no cadastro da entidade.</summary>
    Public Sub gerarCodigoInternacional(ByVal Cod_Entidade As Long, ByVal Nr_Registro_Internacional As String)
        Try
            Executar_Consulta("UPDATE DBO.TBL_ENTIDADES SET NR_REGISTRO_INTERNACIONAL = ? WHERE CD_ENTIDADE = ?", Nr_Registro_Internacional, Cod_Entidade)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
        End Try
    End Sub

    ''' <summary>
    ''' O registro internacional na máscara de documento com que fica no plano de contas: 11 dígitos
    ''' como CPF (###.###.###-##), 14 como CNPJ (##.###.###/####-##); outro texto volta como está.
    ''' </summary>
    Public Function Formata_RegistroInternacional(ByVal Nr_Registro As String) As String
        Dim Digitos As String = New String(If(Nr_Registro, "").Where(Function(c) Char.IsDigit(c)).ToArray())
        Select Case Digitos.Length
            Case 11 : Return nMivorio.Tools.MetodosExtensao.SetMascara(Digitos, "###.###.###-##")
            Case 14 : Return nMivorio.Tools.MetodosExtensao.SetMascara(Digitos, "##.###.###/####-##")
        End Select
        Return Nr_Registro
    End Function

#End Region

#Region "TABELA DE PREÇOS"

    ''' <summary>
    ''' Preço unitário do material na tabela de preços (SEL_TABELA_PRECOS_ITENS): primeiro a linha da
    ''' forma de pagamento ou da carteira; sem nenhuma, a linha geral (sem forma nem carteira). "0"
    ''' quando não há preço positivo.
    ''' </summary>
    Public Function Get_Valores_Tabela_Preco(ByVal Cod_Tabela As Object, ByVal Cod_Material As Object, ByVal Cod_Forma_Pagamento As Object, ByVal Cod_Carteira As Object) As String
        Try
            If Not IsNumeric(Cod_Tabela) OrElse Not IsNumeric(Cod_Material) Then Return "0"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço [Produto - " & CStr(Cod_Material) & "]."
            Application.DoEvents()

            Dim Itens As ADODB.Recordset = Executar_Consulta("SELECT VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = ? AND CD_MATERIAL = ? AND (CD_FORMA_PAGAMENTO = ? OR CD_CARTEIRA = ?)",
                                                             CLng(Cod_Tabela), CLng(Cod_Material), CLng(Val(Cod_Forma_Pagamento)), CLng(Val(Cod_Carteira)))
            If Itens.RecordCount = 0 Then
                Itens.Close()
                Itens = Executar_Consulta("SELECT VL_UNITARIO FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE CD_TABELA_PRECO = ? AND CD_MATERIAL = ? AND CD_FORMA_PAGAMENTO IS NULL AND CD_CARTEIRA IS NULL",
                                          CLng(Cod_Tabela), CLng(Cod_Material))
            End If

            Dim Preco As String = "0"
            If Itens.RecordCount > 0 AndAlso IsNumeric(Itens.Fields("VL_UNITARIO").Value) AndAlso CDbl(Itens.Fields("VL_UNITARIO").Value) > 0 Then Preco = CStr(Itens.Fields("VL_UNITARIO").Value)
            Itens.Close()

            frm_Principal.st_Status.Text = "Pronto."
            Return Preco
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return "0"
        End Try
    End Function

#End Region

#Region "ACESSOS DO USUÁRIO"

    ''' <summary>Tabela de acessos (do grupo do usuário, quando ele tem grupo, senão do usuário) e a coluna/valor que a filtra.</summary>
    Private Function Tabela_Acessos_Usuario(ByVal Tipo As String, ByRef Coluna As String, ByRef Codigo As Long) As String
        If IsNumeric(Cod_Grupo_Usuario) Then
            Coluna = "CD_GRUPO" : Codigo = CLng(Cod_Grupo_Usuario)
            Return "TBL_USUARIOS_GRUPO_ACESSOS_" & Tipo
        End If
        Coluna = "CD_USUARIO" : Codigo = Codigo_Usuario
        Return "TBL_USUARIOS_ACESSOS_" & Tipo
    End Function

    ''' <summary>True quando o usuário (ou o seu grupo) tem acesso à empresa; sem empresas cadastradas para ele o acesso é livre.</summary>
    Public Function Verifica_Acesso_Empresa(ByVal Cod_Empresa As Object) As Boolean
        Return Verifica_Acesso("EMPRESAS", "CD_EMPRESA", Cod_Empresa)
    End Function

    ''' <summary>True quando o usuário (ou o seu grupo) tem acesso à filial; sem filiais cadastradas para ele o acesso é livre.</summary>
    Public Function Verifica_Acesso_Filial(ByVal Cod_Filial As Object) As Boolean
        Return Verifica_Acesso("FILIAIS", "CD_FILIAL", Cod_Filial)
    End Function

    ''' <summary>
    ''' Condição (sem " AND") com as filiais a que o usuário (ou o seu grupo) tem acesso, em lista
    ''' ("CD_FILIAL IN (1, 3)"); "" quando ele não tem filiais cadastradas (acesso livre).
    ''' </summary>
    Public Function Verifica_Acesso_Filial() As String
        Try
            Dim Coluna As String = "", Codigo As Long
            Dim Tabela As String = Tabela_Acessos_Usuario("FILIAIS", Coluna, Codigo)
            Dim Filiais As New List(Of String)
            Dim Tb As ADODB.Recordset = Executar_Consulta("SELECT CD_FILIAL FROM DBO." & Tabela & " WHERE " & Coluna & " = ?", Codigo)
            While Not Tb.EOF
                Filiais.Add(CStr(CLng(Tb.Fields("CD_FILIAL").Value)))
                Tb.MoveNext()
            End While
            Tb.Close()
            Return If(Filiais.Count = 0, "", "CD_FILIAL IN (" & String.Join(", ", Filiais) & ")")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return ""
        End Try
    End Function

    Private Function Verifica_Acesso(ByVal Tipo As String, ByVal Campo As String, ByVal Valor As Object) As Boolean
        Try
            If Not IsNumeric(Valor) Then Return False
            Dim Coluna As String = "", Codigo As Long
            Dim Tabela As String = Tabela_Acessos_Usuario(Tipo, Coluna, Codigo)
            If CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO." & Tabela & " WHERE " & Coluna & " = ?", Codigo)) = 0 Then Return True
            Return CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO." & Tabela & " WHERE " & Coluna & " = ? AND " & Campo & " = ?", Codigo, CLng(Valor))) > 0
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

    ''' <summary>True quando a cidade da entidade é do exterior (TBL_ENDERECO_CIDADES.X_ESTRANGEIRA).</summary>
    Public Function verificaEntidadeEstrangeira(ByVal Cod_Entidade As Object) As Boolean
        Try
            If Not IsNumeric(Cod_Entidade) Then Return False
            Dim Estrangeira As Object = Busca_Valor_Parametros("SELECT C.X_ESTRANGEIRA FROM DBO.TBL_ENTIDADES E INNER JOIN DBO.TBL_ENDERECO_CIDADES C ON C.CD_CIDADE = E.CD_CIDADE WHERE E.CD_ENTIDADE = ?", CLng(Cod_Entidade))
            Return Estrangeira IsNot Nothing AndAlso CBool(Estrangeira)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, "", ex)
            Return False
        End Try
    End Function

#End Region

End Module
