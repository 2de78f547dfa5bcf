Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml
Imports dalroLor

''' <summary>
''' The correction letter (CC-e) file of a sales invoice as the nfe class writes it from the letter's row, against a
''' schema of this test in the PostgreSQL test database. No tax authority service is called. The nfe object is taken
''' without its constructor, whose repositories the writing does not use.
''' </summary>
Public Class NFe_Carta_Correcao_Tests

    ''' <summary>
    ''' On a machine whose UTC offset is zero or positive (this one's), the event time of letter 2 of invoice 31 carries
    ''' a signed offset such as +00:00, as the event layout asks, not the offset's digits with a trailing colon.
    ''' </summary>
    <Fact>
    Public Sub Hora_do_evento_da_carta_de_correcao_leva_fuso_com_sinal()
        Const Chave As String = "35261112345678000199550010000012341000012345"
        Dim Pasta As String = Path.Combine(Path.GetDirectoryName(GetType(nfe).Assembly.Location), "CCe", "Geradas")
        Directory.CreateDirectory(Pasta)
        Dim Arquivo As String = Path.Combine(Pasta, "ID110110" & Chave & "02.xml")
        If File.Exists(Arquivo) Then File.Delete(Arquivo)

        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema("nfe_carta_correcao_teste",
                    "CREATE TABLE SEL_NFE_FATURAMENTO_CARTA_CARRECAO (CD_LANCAMENTO INT, CD_ITEM INT, NR_CPFCNPJ_FILIAL VARCHAR(20), " &
                    "NR_CHAVE_NFE VARCHAR(44), DT_CORRECAO TIMESTAMP, HR_CORRECAO TIMESTAMP, DS_CORRECAO VARCHAR(255)); " &
                    "INSERT INTO SEL_NFE_FATURAMENTO_CARTA_CARRECAO VALUES (31, 2, '12.345.678/0001-99', '" & Chave & "', " &
                    "'2026-12-10', '2026-12-10 14:03:07', 'ONDE SE LE RUA A, LEIA-SE RUA B')",
                    AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        Dim Classe_NFe = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(nfe)), nfe)
                        Classe_NFe.XML_Carta_Correcao_Faturamento("31", Chave & "02", "2")
                    End Sub)
            End Sub)

        Dim Documento As New XmlDocument
        Documento.Load(Arquivo)
        Dim Hora_Evento As String = Documento.GetElementsByTagName("dhEvento")(0).InnerText
        Assert.Matches(New Regex("^2026-12-10T14:03:07[+-]\d{2}:\d{2}$"), Hora_Evento)
    End Sub

End Class
