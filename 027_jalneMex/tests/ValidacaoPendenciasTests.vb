' Checks ValidacaoPendencias's messages against PDV tables made in a test schema. Each test
' inserts its own rows, builds the object through Pendencias() for company 1 and branch 2, and
' checks the text it returns. Rows of another ECF, company, branch or day are seeded next to the
' ones that count, to show what the queries leave out.
Imports jalneMex

''' <summary>
''' The PAF-ECF pending messages, computed from the PDV tables of a real database.
''' </summary>
Public Class ValidacaoPendenciasTests
    Implements IDisposable

    Private Const Esquema As String = "jalnemex_pendencias"
    ''' <summary>
    ''' The constructor opens this connection and Dispose closes it.
    ''' </summary>
    Private ReadOnly _cn As ADODB.Connection

    Public Sub New()
        _cn = BancoTeste.Abrir(Esquema)
        _cn.Execute("CREATE TABLE TBL_PDV_IMPRESSORAS (CD_IMPRESSORA INT PRIMARY KEY, NR_SERIE VARCHAR(30), CD_EMPRESA INT, CD_FILIAL INT)")
        _cn.Execute("CREATE TABLE TBL_PDV (CD_PDV INT PRIMARY KEY, CD_IMPRESSORA INT, CD_EMPRESA INT, CD_FILIAL INT, DT_CUPOM_FISCAL TIMESTAMP, CD_REDUCAO_Z INT)")
        _cn.Execute("CREATE TABLE TBL_MATERIAIS_ESTOQUE (CD_MATERIAL INT, CD_EMPRESA INT, CD_FILIAL INT, NR_ESTOQUE_DISPONIVEL NUMERIC(15,4))")
        ' Two ECFs of the same company and branch, so a coupon on ECF 2 must not count for serial
        ' BE0001.
        _cn.Execute("INSERT INTO TBL_PDV_IMPRESSORAS VALUES (1, 'BE0001', 1, 2), (2, 'BE0002', 1, 2)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        BancoTeste.Fechar(_cn, Esquema)
    End Sub

    ''' <summary>
    ''' A fresh object for each call, bound to the test connection with company 1 and branch 2.
    ''' </summary>
    Private Function Pendencias() As ValidacaoPendencias
        Return New ValidacaoPendencias(New Conexao With {.CnBanco_Principal = _cn, .Codigo_Empresa_Principal = 1, .Codigo_Filial_Principal = 2})
    End Function

    <Fact>
    Public Sub Z_reduction_is_pending_for_earlier_coupons_of_this_ECF_without_one()
        ' Three days back is covered by Z reduction 7; two days back with NULL is the oldest
        ' uncovered day.
        _cn.Execute("INSERT INTO TBL_PDV VALUES (1, 1, 1, 2, CURRENT_DATE - 3, 7)")     ' covered by a Z reduction
        _cn.Execute("INSERT INTO TBL_PDV VALUES (2, 1, 1, 2, CURRENT_DATE - 2, NULL)")  ' oldest pending day
        ' A Z reduction code of 0 is expected to count as uncovered too.
        _cn.Execute("INSERT INTO TBL_PDV VALUES (3, 1, 1, 2, CURRENT_DATE - 1, 0)")
        ' Nine days back would be older still, but it is on ECF 2, so the expected date stays two
        ' days back.
        _cn.Execute("INSERT INTO TBL_PDV VALUES (4, 2, 1, 2, CURRENT_DATE - 9, NULL)")  ' another ECF

        Dim Mensagem As String = Pendencias().MensagemReducaoZ("BE0001")

        Assert.Contains("Redução Z pendente no ECF BE0001", Mensagem)
        ' The message carries the oldest pending day as dd/MM/yyyy.
        Assert.Contains(Format(Date.Today.AddDays(-2), "dd/MM/yyyy"), Mensagem)
    End Sub

    <Fact>
    Public Sub Z_reduction_is_not_pending_for_todays_coupons_covered_days_or_no_ECF()
        _cn.Execute("INSERT INTO TBL_PDV VALUES (1, 1, 1, 2, CURRENT_DATE - 1, 5)")
        ' A coupon issued today does not make a Z reduction pending, even with no Z reduction
        ' code.
        _cn.Execute("INSERT INTO TBL_PDV VALUES (2, 1, 1, 2, CURRENT_TIMESTAMP, NULL)")
        _cn.Execute("INSERT INTO TBL_PDV VALUES (3, 1, 9, 9, CURRENT_DATE - 1, NULL)")  ' another company and branch

        Assert.Equal("", Pendencias().MensagemReducaoZ("BE0001"))
        ' An empty serial matches no ECF and gives an empty message.
        Assert.Equal("", Pendencias().MensagemReducaoZ(""))
    End Sub

    <Fact>
    Public Sub Stock_message_counts_the_products_with_negative_stock_in_this_branch()
        ' Branch 2 has -1 and -0.5; zero is not negative and -4 is in branch 3, which gives the
        ' count of 2.
        _cn.Execute("INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (10, 1, 2, -1), (11, 1, 2, -0.5), (12, 1, 2, 0), (13, 1, 3, -4)")

        Dim Mensagem As String = Pendencias().MensagemEstoque()

        Assert.Contains("2 produtos estão com estoque negativo", Mensagem)
    End Sub

    <Fact>
    Public Sub Stock_message_is_empty_when_no_product_is_negative()
        _cn.Execute("INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (10, 1, 2, 0), (13, 1, 3, -4)")

        Assert.Equal("", Pendencias().MensagemEstoque())
    End Sub

    <Fact>
    Public Sub No_message_without_an_open_connection()
        _cn.Execute("INSERT INTO TBL_PDV VALUES (1, 1, 1, 2, CURRENT_DATE - 2, NULL)")
        _cn.Execute("INSERT INTO TBL_MATERIAIS_ESTOQUE VALUES (10, 1, 2, -1)")

        ' A new connection that was never opened: even with pending rows in the database, both
        ' messages are expected to be empty, not an error.
        Dim Pendencias As New ValidacaoPendencias(New Conexao With {.CnBanco_Principal = New ADODB.Connection, .Codigo_Empresa_Principal = 1, .Codigo_Filial_Principal = 2})

        Assert.Equal("", Pendencias.MensagemReducaoZ("BE0001"))
        Assert.Equal("", Pendencias.MensagemEstoque())
    End Sub

End Class
