Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The NF-e screens of the recipient manifest and of the destined documents query, as a user drives them, against a
''' schema of this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). No tax
''' authority service is called: the documents are those a query's answer gives. Each message box is closed.
''' </summary>
Public Class NFe_NFSe_Configuracoes_Tests

    Private Const Esquema As String = "nfe_nfse_configuracoes_teste"

    ''' <summary>Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after.</summary>
    Private Shared Function Com_Banco(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Tela_Teste.Em_Esquema(Esquema, "SELECT 1", AddressOf Tela_Teste.Sem_Dialeto,
                    Sub()
                        If Tabelas <> "" Then ConexaoBd.CnBanco.Execute(Tabelas)
                        Variaveis.Codigo_Usuario = 1
                        Acao()
                    End Sub)
            End Sub)
    End Function

    Private Shared Sub Chamar(Tela As Form, Metodo As String)
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing).Invoke(Tela, Nothing)
    End Sub

    Private Shared Sub Definir(Tela As Form, Campo As String, Valor As Object)
        Tela.GetType().GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Valor)
    End Sub

    ''' <summary>
    ''' A user with every right shows item 2 of the manifests of an access key, edits it and deletes it: the grid of the
    ''' key's items then lists only the item left.
    ''' </summary>
    <Fact>
    Public Sub Item_excluido_do_manifesto_sai_da_grade()
        Const Chave As String = "35261112345678000199550010000012341000012345"
        Dim Itens_Na_Grade As New List(Of String)
        Com_Banco("CREATE TABLE TBL_NFE_MANIFESTO_DESTINATARIO (CD_ID SERIAL, CD_ITEM INT, NR_CHAVE_NFE VARCHAR(44), CD_EVENTO INT, " &
                  "DS_EVENTO VARCHAR(60), DT_MANIFESTO DATE, CD_STATUS_RETORNO_MDE INT, DS_STATUS_RETORNO_MDE VARCHAR(60), NR_PROTOCOLO_MDE VARCHAR(20), " &
                  "DS_JUSTIFICATIVA VARCHAR(255), HR_MANIFESTO TIMESTAMP, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_LOGIN VARCHAR(20), DS_LOGINAT VARCHAR(20)); " &
                  "INSERT INTO TBL_NFE_MANIFESTO_DESTINATARIO (CD_ITEM, NR_CHAVE_NFE, CD_EVENTO, DT_MANIFESTO) VALUES " &
                  "(1, '" & Chave & "', 210210, '2026-11-03'), (2, '" & Chave & "', 210200, '2026-11-04'); " &
                  "CREATE VIEW SEL_NFE_MANIFESTO_DESTINATARIO AS SELECT * FROM TBL_NFE_MANIFESTO_DESTINATARIO",
            Sub()
                Using Tela As New frm_NFE_Manifesto_Destinatario
                    Definir(Tela, "TbPermissoes", ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR"))
                    Dim Registro = CType(Tela.GetType().GetField("TbPre_VendaItens", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ADODB.Recordset)
                    Registro.ActiveConnection = ConexaoBd.CnBanco
                    Registro.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Criada = Tela.Handle
                    Definir(Tela, "Nr_Chave", Chave)
                    Variaveis.Codigo_Pesquisado = 2
                    Chamar(Tela, "Localizar")
                    Chamar(Tela, "Alterar")
                    Chamar(Tela, "Excluir")
                    For Each Linha As DataGridViewRow In Achar(Of DataGridView)(Tela, "dgv_Detalhamento").Rows
                        Itens_Na_Grade.Add(CStr(Linha.Cells("CD_ITEM").Value))
                    Next
                End Using
            End Sub)
        Assert.Equal({"1"}, Itens_Na_Grade)
    End Sub

    ''' <summary>
    ''' Under the Brazilian culture, the destined documents query holds an entry of 100.50 and an exit of 200.25 (the
    ''' amounts as the service's XML writes them); the user filters with no criteria: the totals are those of both.
    ''' </summary>
    <Fact>
    Public Sub Totais_dos_documentos_destinados_somam_todas_as_notas()
        Dim Totais As Double() = Nothing
        Dim Mensagens = Com_Banco("",
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela As New frm_NFe_Consulta_Documentos_Destinados
                    Dim Notas As New List(Of frm_NFe_Consulta_Documentos_Destinados.resNFe) From {
                        New frm_NFe_Consulta_Documentos_Destinados.resNFe("135260000000001", "1", "2026-11-03T10:20:00-03:00", "abc=", "100.50", "0", "2026-11-03T10:15:00-03:00",
                                                                          "111111111111", "FORNECEDOR UM", "12345678000199", "35261112345678000199550010000012341000012345",
                                                                          "35261112345678000199550010000012341000012345", "", Nothing, Nothing, Nothing),
                        New frm_NFe_Consulta_Documentos_Destinados.resNFe("135260000000002", "1", "2026-11-04T09:05:00-03:00", "def=", "200.25", "1", "2026-11-04T09:00:00-03:00",
                                                                          "222222222222", "CLIENTE DOIS", "98765432000155", "35261198765432000155550010000056781000056789",
                                                                          "35261198765432000155550010000056781000056789", "", Nothing, Nothing, Nothing)}
                    Definir(Tela, "NFE_Dest", Notas)
                    Dim Criada = Tela.Handle
                    Levantar(Achar(Of Button)(Tela, "btn_Filtrar_Dados"), "OnClick", EventArgs.Empty)
                    Totais = {CDbl(Achar(Of Label)(Tela, "lbl_VlTotal").Text),
                              CDbl(Achar(Of Label)(Tela, "lbl_VlTotal_Entrada").Text),
                              CDbl(Achar(Of Label)(Tela, "lbl_VlTotal_Saida").Text)}
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        Assert.Equal({300.75, 100.5, 200.25}, Totais)
    End Sub

    ''' <summary>
    ''' A download answer whose first document is a summary (resNFe, which has no infNFe) and whose second is the
    ''' authorized NF-e: the NF-e is still saved under NFe\Download\Recepcao by its key.
    ''' </summary>
    <Fact>
    Public Sub Download_com_resumo_antes_da_nota_grava_a_nota()
        Const Chave As String = "35261112345678000199550010000012341000012345"
        Const Ns As String = " xmlns=""http://www.portalfiscal.inf.br/nfe"""
        Dim Pasta As String = Path.Combine(Path.GetDirectoryName(GetType(nfe).Assembly.Location), "NFe", "Download", "Recepcao")
        Directory.CreateDirectory(Pasta)
        Dim Arquivo As String = Path.Combine(Pasta, Chave & ".xml")
        If File.Exists(Arquivo) Then File.Delete(Arquivo)
        Dim Zip = Function(Xml As String)
                      Using Saida As New MemoryStream
                          Using Gzip As New Compression.GZipStream(Saida, Compression.CompressionMode.Compress)
                              Dim Bytes = Text.Encoding.UTF8.GetBytes(Xml)
                              Gzip.Write(Bytes, 0, Bytes.Length)
                          End Using
                          Return Convert.ToBase64String(Saida.ToArray())
                      End Using
                  End Function
        Dim Resposta As String = "<retDownloadDFeInt" & Ns & "><cStat>138</cStat><xMotivo>Documento localizado</xMotivo>" & vbLf &
                                 "<docZip>" & Zip("<resNFe" & Ns & "><chNFe>" & Chave & "</chNFe></resNFe>") & "</docZip>" & vbLf &
                                 "<docZip>" & Zip("<nfeProc" & Ns & "><NFe><infNFe Id=""NFe" & Chave & """/></NFe></nfeProc>") & "</docZip>" & vbLf &
                                 "</retDownloadDFeInt>"
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Dim Classe_NFe = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(nfe)), nfe)
                Classe_NFe.Ler_XML_RetornoWS_2("nfeDistDFeInteresseResult", Resposta, 8)
            End Sub)
        Assert.True(File.Exists(Arquivo))
    End Sub

End Class
