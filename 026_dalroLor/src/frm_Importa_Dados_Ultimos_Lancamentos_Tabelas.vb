' Writes new sales rows through a single template. Gravar in the base class clears both failure
' fields, asks the subclass's Validar, then opens an empty client-side recordset on the subclass's
' table. It adds a row stamped with the user and the server time, lets Preencher set the columns,
' updates, and finally calls Gravado. Six subclasses cover quote and order headers, product lines
' and service lines. The headers read back their server-given code in Gravado, while the line
' classes carry CD_ORCAMENTO or CD_PEDIDO as a field the caller sets, and each class calls
' GravarMD5 after writing.
Imports ADODB

''' <summary>
''' A row of a sales table written by frm_Importa_Dados_Ultimos_Lancamentos: the caller fills the
''' column fields and calls Gravar. Gravar does not throw: a missing required value is left in
''' FALHA_VALIDACAO and any other failure in FALHA, for the caller to show or rethrow.
''' </summary>
Public MustInherit Class Tabela_Lancamento_Venda

    ''' <summary>
    ''' Set instead of writing anything: Gravar returns before the database is touched.
    ''' </summary>
    Public FALHA_VALIDACAO As Exception
    ''' <summary>
    ''' Holds any exception from opening, adding, updating or Gravado. Gravado runs after Update, so
    ''' FALHA can be set for a row that is already stored.
    ''' </summary>
    Public FALHA As Exception

    ''' <summary>The message of a required value that is missing, or Nothing when the row can be written.</summary>
    Protected MustOverride Function Validar() As String

    ''' <summary>The table the row goes to and its columns with their values.</summary>
    Protected MustOverride Function Tabela() As String
    ''' <summary>
    ''' Columns this method does not set keep whatever the recordset gives a new row, apart from the
    ''' three audit columns Gravar fills.
    ''' </summary>
    Protected MustOverride Sub Preencher(ByVal Registro As ADODB.Recordset)

    ''' <summary>Called with the written row, to read back what the server generated.</summary>
    Protected Overridable Sub Gravado(ByVal Registro As ADODB.Recordset)
    End Sub

    Public Sub Gravar()
        ' Both fields are cleared first, so an object reused for a second call never reports the
        ' first call's failure.
        FALHA_VALIDACAO = Nothing
        FALHA = Nothing
        Dim Mensagem As String = Validar()
        If Mensagem IsNot Nothing Then
            FALHA_VALIDACAO = New Exception(Mensagem)
            Exit Sub
        End If
        Try
            Dim Registro As New ADODB.Recordset
            Registro.ActiveConnection = ConexaoBd.CnBanco
            Registro.CursorLocation = CursorLocationEnum.adUseClient
            ' WHERE 1 = 0 returns the table's columns with no rows, which is all AddNew needs.
            Registro.Open("SELECT * FROM DBO." & Tabela() & " WHERE 1 = 0", , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            Registro.AddNew()
            ' The audit columns are set before Preencher, so any of them a subclass also sets
            ' would take the subclass's value.
            Registro.Fields("CD_USUARIO").Value = Codigo_Usuario
            Registro.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            Registro.Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
            Preencher(Registro)
            Registro.Update()
            ' Gravado reads from the same recordset after Update, so values the server assigned on
            ' insert are taken from it.
            Gravado(Registro)
            Registro.Close()
        Catch ex As Exception
            FALHA = ex
        End Try
    End Sub

    ''' <summary>An optional code left blank (0) is written as empty.</summary>
    Protected Shared Function Codigo(ByVal Valor As Long) As Object
        ' For example, CD_VENDEDOR 0 is written as NULL and 12 as 12. Columns written without this
        ' helper, such as CD_FILIAL, store 0 as 0.
        Return If(Valor = 0, CObj(DBNull.Value), Valor)
    End Function

    Protected Shared Function Data(ByVal Valor As Date) As Object
        ' Comparing to Nothing tests for Date's default value, which a Date field left unset
        ' holds, and writes NULL for it.
        Return If(Valor = Nothing, CObj(DBNull.Value), Valor)
    End Function

    Protected Shared Function Texto(ByVal Valor As String) As Object
        ' Nothing and "" both become NULL, while a string of spaces is kept as it is.
        Return If(String.IsNullOrEmpty(Valor), CObj(DBNull.Value), Valor)
    End Function

End Class

''' <summary>Header of a quote (TBL_ORCAMENTOS); CD_ORCAMENTO is the code the server gives it.</summary>
Public Class Orcamentos
    Inherits Tabela_Lancamento_Venda

    ''' <summary>
    ''' Stays 0 until Gravado reads it back after a successful write.
    ''' </summary>
    Public CD_ORCAMENTO As Long
    ''' <summary>
    ''' CD_FILIAL and CD_EMPRESA are written as they are. The other codes here pass through Codigo,
    ''' so 0 becomes NULL.
    ''' </summary>
    Public CD_FILIAL, CD_EMPRESA, CD_ENTIDADE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_TRANSPORTADOR As Long
    Public DT_EMISSAO, DT_ENTREGA, DT_ATUALIZACAO As Date

    Protected Overrides Function Tabela() As String
        Return "TBL_ORCAMENTOS"
    End Function

    Protected Overrides Function Validar() As String
        ' The customer is the only required value of a quote header.
        If CD_ENTIDADE = 0 Then Return "INFORME O CLIENTE!"
        Return Nothing
    End Function

    Protected Overrides Sub Preencher(ByVal Registro As ADODB.Recordset)
        Registro.Fields("CD_FILIAL").Value = CD_FILIAL
        Registro.Fields("CD_EMPRESA").Value = CD_EMPRESA
        ' Every new quote header gets status 1, whatever the source had.
        Registro.Fields("CD_STATUS").Value = 1
        Registro.Fields("CD_ENTIDADE").Value = CD_ENTIDADE
        Registro.Fields("CD_CARTEIRA").Value = Codigo(CD_CARTEIRA)
        Registro.Fields("CD_FORMA_PAGAMENTO").Value = Codigo(CD_FORMA_PAGAMENTO)
        Registro.Fields("CD_VENDEDOR").Value = Codigo(CD_VENDEDOR)
        Registro.Fields("CD_VENDEDOR_INDICADOR").Value = Codigo(CD_VENDEDOR_INDICADOR)
        Registro.Fields("CD_TRANSPORTADOR").Value = Codigo(CD_TRANSPORTADOR)
        Registro.Fields("DT_EMISSAO").Value = Data(DT_EMISSAO)
        Registro.Fields("DT_ENTREGA").Value = Data(DT_ENTREGA)
        Registro.Fields("DT_ATUALIZACAO").Value = Data(DT_ATUALIZACAO)
    End Sub

    Protected Overrides Sub Gravado(ByVal Registro As ADODB.Recordset)
        ' The code is read back before GravarMD5, whose condition names this one quote.
        CD_ORCAMENTO = Registro.Fields("CD_ORCAMENTO").Value
        GravarMD5("CD_ORCAMENTO = " & CD_ORCAMENTO, "TBL_ORCAMENTOS", "")
    End Sub

End Class

''' <summary>A product line of a quote (TBL_ORCAMENTOS_ITENS).</summary>
Public Class Orcamentos_Itens
    Inherits Tabela_Lancamento_Venda

    ''' <summary>The quote the line was taken from.</summary>
    Public ReadOnly CD_ORCAMENTO_ORIGEM As Long
    Public CD_ORCAMENTO, CD_ITEM As Long
    Public CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, CD_VENDEDOR, CD_CME As Long
    Public DS_MATERIAL, DS_UNIDADE, DS_CME As String
    Public VL_UNITARIO, NR_QUANTIDADE, VL_TOTAL, AL_ICMS, PR_REDUCAO, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, PR_REDUCAO_ST As Decimal

    ''' <summary>
    ''' Left for building a line field by field. Here CD_ORCAMENTO_ORIGEM stays 0, because only the
    ''' other constructor can set a ReadOnly field.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' CD_ORCAMENTO_ORIGEM is kept on the object only: Preencher writes no column for it.
    ''' </summary>
    Public Sub New(ByVal Codigo_Origem As Long, ByVal Codigo_Orcamento As Long, ByVal Codigo_Item As Long)
        CD_ORCAMENTO_ORIGEM = Codigo_Origem
        CD_ORCAMENTO = Codigo_Orcamento
        CD_ITEM = Codigo_Item
    End Sub

    Protected Overrides Function Tabela() As String
        Return "TBL_ORCAMENTOS_ITENS"
    End Function

    Protected Overrides Function Validar() As String
        If CD_MATERIAL = 0 Then Return "ITEM " & CD_ITEM & ": INFORME O PRODUTO!"
        If NR_QUANTIDADE <= 0 Then Return "ITEM " & CD_ITEM & ": INFORME A QUANTIDADE!"
        Return Nothing
    End Function

    Protected Overrides Sub Preencher(ByVal Registro As ADODB.Recordset)
        ' CD_ORCAMENTO is not validated, so the caller must set it to the target quote's code
        ' before calling Gravar.
        Registro.Fields("CD_ORCAMENTO").Value = CD_ORCAMENTO
        Registro.Fields("CD_ITEM").Value = CD_ITEM
        Registro.Fields("CD_MATERIAL").Value = CD_MATERIAL
        Registro.Fields("DS_MATERIAL").Value = Texto(DS_MATERIAL)
        Registro.Fields("DS_UNIDADE").Value = Texto(DS_UNIDADE)
        Registro.Fields("VL_UNITARIO").Value = VL_UNITARIO
        Registro.Fields("NR_QUANTIDADE").Value = NR_QUANTIDADE
        ' VL_TOTAL is written as given and is not recomputed from the unit value and quantity.
        Registro.Fields("VL_TOTAL").Value = VL_TOTAL
        Registro.Fields("AL_ICMS").Value = AL_ICMS
        Registro.Fields("PR_REDUCAO").Value = PR_REDUCAO
        Registro.Fields("AL_IPI").Value = AL_IPI
        Registro.Fields("Al_ICMS_SUBST").Value = Al_ICMS_SUBST
        Registro.Fields("AL_MARGEM_SUBST").Value = AL_MARGEM_SUBST
        Registro.Fields("PR_REDUCAO_ST").Value = PR_REDUCAO_ST
        Registro.Fields("CD_LOTE").Value = Codigo(CD_LOTE)
        Registro.Fields("CD_ALMOXARIFADO").Value = Codigo(CD_ALMOXARIFADO)
        Registro.Fields("CD_VENDEDOR").Value = Codigo(CD_VENDEDOR)
        Registro.Fields("CD_CME").Value = Codigo(CD_CME)
        Registro.Fields("DS_CME").Value = Texto(DS_CME)
        ' Lines are stamped with the server time, while headers write the DT_ATUALIZACAO field
        ' they were given.
        Registro.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
    End Sub

    Protected Overrides Sub Gravado(ByVal Registro As ADODB.Recordset)
        ' The condition covers every line of the quote, not only the one just written.
        GravarMD5("CD_ORCAMENTO = " & CD_ORCAMENTO, "TBL_ORCAMENTOS_ITENS", "")
    End Sub

End Class

''' <summary>A service line of a quote (TBL_ORCAMENTOS_SERVICOS).</summary>
Public Class Orcamentos_Servicos
    Inherits Tabela_Lancamento_Venda

    ''' <summary>The quote the line was taken from.</summary>
    Public ReadOnly CD_ORCAMENTO_ORIGEM As Long
    Public CD_ORCAMENTO, CD_ITEM As Long
    Public CD_SERVICO, CD_VENDEDOR, CD_CME As Long
    Public DS_SERVICO, DS_UNIDADE, DS_CME As String
    Public VL_UNITARIO, NR_QUANTIDADE, VL_TOTAL As Decimal

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Same as the product-line constructor: the origin quote is kept only on the object.
    ''' </summary>
    Public Sub New(ByVal Codigo_Origem As Long, ByVal Codigo_Orcamento As Long, ByVal Codigo_Item As Long)
        CD_ORCAMENTO_ORIGEM = Codigo_Origem
        CD_ORCAMENTO = Codigo_Orcamento
        CD_ITEM = Codigo_Item
    End Sub

    Protected Overrides Function Tabela() As String
        Return "TBL_ORCAMENTOS_SERVICOS"
    End Function

    Protected Overrides Function Validar() As String
        ' The service is checked before the quantity. For example, service 2 with a quantity of 0
        ' gives "SERVIÇO 2: INFORME A QUANTIDADE!".
        If CD_SERVICO = 0 Then Return "SERVIÇO " & CD_ITEM & ": INFORME O SERVIÇO!"
        If NR_QUANTIDADE <= 0 Then Return "SERVIÇO " & CD_ITEM & ": INFORME A QUANTIDADE!"
        Return Nothing
    End Function

    Protected Overrides Sub Preencher(ByVal Registro As ADODB.Recordset)
        ' CD_ORCAMENTO must already hold the target quote's code, because nothing here checks it.
        Registro.Fields("CD_ORCAMENTO").Value = CD_ORCAMENTO
        Registro.Fields("CD_ITEM").Value = CD_ITEM
        Registro.Fields("CD_SERVICO").Value = CD_SERVICO
        Registro.Fields("DS_SERVICO").Value = Texto(DS_SERVICO)
        Registro.Fields("DS_UNIDADE").Value = Texto(DS_UNIDADE)
        Registro.Fields("VL_UNITARIO").Value = VL_UNITARIO
        Registro.Fields("NR_QUANTIDADE").Value = NR_QUANTIDADE
        Registro.Fields("VL_TOTAL").Value = VL_TOTAL
        Registro.Fields("CD_VENDEDOR").Value = Codigo(CD_VENDEDOR)
        Registro.Fields("CD_CME").Value = Codigo(CD_CME)
        Registro.Fields("DS_CME").Value = Texto(DS_CME)
        Registro.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
    End Sub

    Protected Overrides Sub Gravado(ByVal Registro As ADODB.Recordset)
        ' As with product lines, the condition covers every service line of the quote.
        GravarMD5("CD_ORCAMENTO = " & CD_ORCAMENTO, "TBL_ORCAMENTOS_SERVICOS", "")
    End Sub

End Class

''' <summary>Header of a sales order (TBL_PEDIDOS); CD_PEDIDO is the code the server gives it.</summary>
Public Class Pedidos
    Inherits Tabela_Lancamento_Venda

    ''' <summary>
    ''' Stays 0 until Gravado reads the server-given code back.
    ''' </summary>
    Public CD_PEDIDO As Long
    ''' <summary>
    ''' Unlike a quote header, an order has CD_FRETE, and it names the customer CD_CLIENTE.
    ''' </summary>
    Public CD_FILIAL, CD_EMPRESA, CD_CLIENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_VENDEDOR, CD_VENDEDOR_INDICADOR, CD_TRANSPORTADOR, CD_FRETE As Long
    Public DT_EMISSAO, DT_ENTREGA, DT_ATUALIZACAO As Date

    Protected Overrides Function Tabela() As String
        Return "TBL_PEDIDOS"
    End Function

    Protected Overrides Function Validar() As String
        ' The customer is the only required value of an order header.
        If CD_CLIENTE = 0 Then Return "INFORME O CLIENTE!"
        Return Nothing
    End Function

    Protected Overrides Sub Preencher(ByVal Registro As ADODB.Recordset)
        Registro.Fields("CD_FILIAL").Value = CD_FILIAL
        Registro.Fields("CD_EMPRESA").Value = CD_EMPRESA
        ' Every new order header gets status 1.
        Registro.Fields("CD_STATUS").Value = 1
        Registro.Fields("CD_CLIENTE").Value = CD_CLIENTE
        Registro.Fields("CD_CARTEIRA").Value = Codigo(CD_CARTEIRA)
        Registro.Fields("CD_FORMA_PAGAMENTO").Value = Codigo(CD_FORMA_PAGAMENTO)
        Registro.Fields("CD_VENDEDOR").Value = Codigo(CD_VENDEDOR)
        Registro.Fields("CD_VENDEDOR_INDICADOR").Value = Codigo(CD_VENDEDOR_INDICADOR)
        Registro.Fields("CD_TRANSPORTADOR").Value = Codigo(CD_TRANSPORTADOR)
        Registro.Fields("CD_FRETE").Value = Codigo(CD_FRETE)
        Registro.Fields("DT_EMISSAO").Value = Data(DT_EMISSAO)
        Registro.Fields("DT_ENTREGA").Value = Data(DT_ENTREGA)
        Registro.Fields("DT_ATUALIZACAO").Value = Data(DT_ATUALIZACAO)
    End Sub

    Protected Overrides Sub Gravado(ByVal Registro As ADODB.Recordset)
        ' The code is read back first so that GravarMD5 can target this one order.
        CD_PEDIDO = Registro.Fields("CD_PEDIDO").Value
        GravarMD5("CD_PEDIDO = " & CD_PEDIDO, "TBL_PEDIDOS", "")
    End Sub

End Class

''' <summary>A product line of a sales order (TBL_PEDIDOS_ITENS).</summary>
Public Class Pedidos_Itens
    Inherits Tabela_Lancamento_Venda

    ''' <summary>
    ''' Product lines of an order have no constructors or origin field, so the caller sets CD_PEDIDO
    ''' and CD_ITEM directly.
    ''' </summary>
    Public CD_PEDIDO, CD_ITEM As Long
    Public CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, CD_VENDEDOR, CD_CME As Long
    Public DS_MATERIAL, DS_UNIDADE, DS_CME As String
    Public VL_UNITARIO, NR_QUANTIDADE, VL_TOTAL, AL_ICMS, PR_REDUCAO, AL_IPI, Al_ICMS_SUBST, AL_MARGEM_SUBST, PR_REDUCAO_ST As Decimal

    Protected Overrides Function Tabela() As String
        Return "TBL_PEDIDOS_ITENS"
    End Function

    Protected Overrides Function Validar() As String
        ' The same rules as quote product lines: a product must be set and the quantity must be
        ' above 0.
        If CD_MATERIAL = 0 Then Return "ITEM " & CD_ITEM & ": INFORME O PRODUTO!"
        If NR_QUANTIDADE <= 0 Then Return "ITEM " & CD_ITEM & ": INFORME A QUANTIDADE!"
        Return Nothing
    End Function

    Protected Overrides Sub Preencher(ByVal Registro As ADODB.Recordset)
        Registro.Fields("CD_PEDIDO").Value = CD_PEDIDO
        Registro.Fields("CD_ITEM").Value = CD_ITEM
        Registro.Fields("CD_MATERIAL").Value = CD_MATERIAL
        Registro.Fields("DS_MATERIAL").Value = Texto(DS_MATERIAL)
        Registro.Fields("DS_UNIDADE").Value = Texto(DS_UNIDADE)
        Registro.Fields("VL_UNITARIO").Value = VL_UNITARIO
        Registro.Fields("NR_QUANTIDADE").Value = NR_QUANTIDADE
        Registro.Fields("VL_TOTAL").Value = VL_TOTAL
        Registro.Fields("AL_ICMS").Value = AL_ICMS
        Registro.Fields("PR_REDUCAO").Value = PR_REDUCAO
        Registro.Fields("AL_IPI").Value = AL_IPI
        Registro.Fields("Al_ICMS_SUBST").Value = Al_ICMS_SUBST
        Registro.Fields("AL_MARGEM_SUBST").Value = AL_MARGEM_SUBST
        Registro.Fields("PR_REDUCAO_ST").Value = PR_REDUCAO_ST
        Registro.Fields("CD_LOTE").Value = Codigo(CD_LOTE)
        Registro.Fields("CD_ALMOXARIFADO").Value = Codigo(CD_ALMOXARIFADO)
        Registro.Fields("CD_VENDEDOR").Value = Codigo(CD_VENDEDOR)
        Registro.Fields("CD_CME").Value = Codigo(CD_CME)
        Registro.Fields("DS_CME").Value = Texto(DS_CME)
        Registro.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
    End Sub

    Protected Overrides Sub Gravado(ByVal Registro As ADODB.Recordset)
        ' The condition covers every line of the order, not only this one.
        GravarMD5("CD_PEDIDO = " & CD_PEDIDO, "TBL_PEDIDOS_ITENS", "")
    End Sub

End Class

''' <summary>A service line of a sales order (TBL_PEDIDOS_SERVICOS).</summary>
Public Class Pedidos_Servicos
    Inherits Tabela_Lancamento_Venda

    ''' <summary>
    ''' As with order product lines, the caller sets CD_PEDIDO and CD_ITEM directly.
    ''' </summary>
    Public CD_PEDIDO, CD_ITEM As Long
    Public CD_SERVICO, CD_VENDEDOR, CD_CME As Long
    Public DS_SERVICO, DS_UNIDADE, DS_CME As String
    Public VL_UNITARIO, NR_QUANTIDADE, VL_TOTAL As Decimal

    Protected Overrides Function Tabela() As String
        Return "TBL_PEDIDOS_SERVICOS"
    End Function

    Protected Overrides Function Validar() As String
        ' A missing service is reported before a quantity of 0 or less.
        If CD_SERVICO = 0 Then Return "SERVIÇO " & CD_ITEM & ": INFORME O SERVIÇO!"
        If NR_QUANTIDADE <= 0 Then Return "SERVIÇO " & CD_ITEM & ": INFORME A QUANTIDADE!"
        Return Nothing
    End Function

    Protected Overrides Sub Preencher(ByVal Registro As ADODB.Recordset)
        Registro.Fields("CD_PEDIDO").Value = CD_PEDIDO
        Registro.Fields("CD_ITEM").Value = CD_ITEM
        Registro.Fields("CD_SERVICO").Value = CD_SERVICO
        Registro.Fields("DS_SERVICO").Value = Texto(DS_SERVICO)
        Registro.Fields("DS_UNIDADE").Value = Texto(DS_UNIDADE)
        Registro.Fields("VL_UNITARIO").Value = VL_UNITARIO
        Registro.Fields("NR_QUANTIDADE").Value = NR_QUANTIDADE
        Registro.Fields("VL_TOTAL").Value = VL_TOTAL
        Registro.Fields("CD_VENDEDOR").Value = Codigo(CD_VENDEDOR)
        Registro.Fields("CD_CME").Value = Codigo(CD_CME)
        Registro.Fields("DS_CME").Value = Texto(DS_CME)
        Registro.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
    End Sub

    Protected Overrides Sub Gravado(ByVal Registro As ADODB.Recordset)
        ' The condition covers every service line of the order.
        GravarMD5("CD_PEDIDO = " & CD_PEDIDO, "TBL_PEDIDOS_SERVICOS", "")
    End Sub

End Class
