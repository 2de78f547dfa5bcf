Imports dalroLor

''' <summary>
''' A note written through the Outras_Notas class, against a table of this test in the PostgreSQL test database.
''' </summary>
Public Class Outras_Notas_Tests

    ''' <summary>
    ''' A note saved without its portfolio is refused; once the portfolio is filled in, saving the same note again
    ''' writes it, under its own company (2) and branch (1).
    ''' </summary>
    <Fact>
    Public Sub Nota_recusada_e_corrigida_e_gravada()
        Dim Nota As New Outras_Notas With {.CD_EMPRESA = 2, .CD_FILIAL = 1, .CD_ENTIDADE = 7, .CD_VENDEDOR = 3, .CD_FORMA_PAGAMENTO = 2,
                                           .CD_USUARIO = 1, .CD_USUARIOAT = 1, .DT_EMISSAO = #1/15/2024#, .DT_ATUALIZACAO = #1/15/2024#}
        Dim Recusa As Exception = Nothing
        Dim Gravadas As String() = Nothing
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Try
            ' The class names its table under DBO.
            ConexaoBd.CnBanco.Execute("CREATE SCHEMA IF NOT EXISTS dbo")
            ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_NOTAS_EMITIDAS")
            ConexaoBd.CnBanco.Execute("CREATE TABLE dbo.TBL_NOTAS_EMITIDAS (CD_NOTA SERIAL, CD_USUARIO INT, CD_USUARIOAT INT, CD_ORIGEM_DADOS INT, " &
                                      "CD_EMPRESA INT, CD_FILIAL INT, CD_ENTIDADE INT, CD_VENDEDOR INT, CD_CARTEIRA INT, CD_FORMA_PAGAMENTO INT, " &
                                      "DT_EMISSAO TIMESTAMP, CD_STATUS INT, CD_FRETE INT, CD_TRANSPORTADOR INT, DS_OBS VARCHAR(200), DT_ATUALIZACAO TIMESTAMP)")
            Nota.Gravar()
            Recusa = Nota.FALHA_VALIDACAO
            Nota.CD_CARTEIRA = 5
            Nota.Gravar()
            Gravadas = Tela_Teste.Linhas("SELECT CD_EMPRESA || ':' || CD_FILIAL || ':' || CD_ENTIDADE || ':' || CD_CARTEIRA FROM dbo.TBL_NOTAS_EMITIDAS")
        Finally
            ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_NOTAS_EMITIDAS")
            ConexaoBd.CnBanco.Close()
        End Try
        Assert.NotNull(Recusa)
        Assert.Null(Nota.FALHA_VALIDACAO)
        Assert.Equal({"2:1:7:5"}, Gravadas)
    End Sub

End Class
