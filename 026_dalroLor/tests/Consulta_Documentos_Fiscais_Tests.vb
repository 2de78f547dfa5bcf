Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The fiscal documents search (frm_Consulta_Documentos_Fiscais) as it searches the billing, issued-note and purchase
''' views, against a schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO.).
''' </summary>
Public Class Consulta_Documentos_Fiscais_Tests

    ''' <summary>
    ''' Values from 100,00 to 200,00: of the billing notes of 150,00 and 500,00 only the first is found.
    ''' </summary>
    <Fact>
    Public Sub Faixa_de_valores_filtra_as_notas()
        Dim Documentos As New List(Of String)
        Tela_Teste.Na_Filial("documentos_fiscais",
            "CREATE TABLE SEL_NOTAS_FATURAMENTO (CD_LANCAMENTO INT, NR_CPFCNPJ_CLIENTE VARCHAR(20), CD_FILIAL INT, DS_FILIAL VARCHAR(20), DS_CLIENTE VARCHAR(20), DT_EMISSAO TIMESTAMP, NR_DOCUMENTO INT, VL_TOTAL NUMERIC(14,2), CD_STATUS INT); " &
            "INSERT INTO SEL_NOTAS_FATURAMENTO VALUES (1, '', 1, 'F', 'C', '2026-11-03', 10, 150, 2), (2, '', 1, 'F', 'C', '2026-11-03', 11, 500, 2); " &
            "CREATE TABLE SEL_NOTAS_EMITIDAS (CD_NOTA INT, NR_CPFCNPJ_ENTIDADE VARCHAR(20), CD_FILIAL INT, DS_FILIAL VARCHAR(20), DS_ENTIDADE VARCHAR(20), DT_EMISSAO TIMESTAMP, NR_DOCUMENTO INT, VL_TOTAL NUMERIC(14,2), CD_STATUS INT); " &
            "CREATE TABLE SEL_COMPRAS_NOTAFISCAL_ENTRADA (CD_ENTRADA INT, NR_CPFCNPJ_FORNECEDOR VARCHAR(20), CD_FILIAL INT, DS_FILIAL VARCHAR(20), DS_FORNECEDOR VARCHAR(20), DT_EMISSAO TIMESTAMP, DT_ENTRADA TIMESTAMP, NR_DOCUMENTO INT, VL_TOTAL NUMERIC(14,2), CD_STATUS INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Consulta_Documentos_Fiscais)()
                    Achar(Of TextBox)(Tela, "txt_VlInicial").Text = "100,00"
                    Achar(Of TextBox)(Tela, "txt_VlFinal").Text = "200,00"
                    Chamar(Tela, "Pesquisar")
                    For Each Linha As DataGridViewRow In Achar(Of DataGridView)(Tela, "dgv_Pesquisa").Rows
                        Documentos.Add(CStr(Linha.Cells("NR_DOCUMENTO").Value))
                    Next
                End Using
            End Sub)
        Assert.Equal({"10"}, Documentos)
    End Sub

End Class
