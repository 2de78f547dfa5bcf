Imports System.IO
Imports System.Reflection
Imports dalroLor

''' <summary>
''' The screens register (frm_Formularios) as it loads a screen's row, against a schema of this test in the PostgreSQL
''' test database.
''' </summary>
Public Class Formularios_Tests

    ''' <summary>
    ''' The user had a screen with a stored report on view (its local copy is the report file the screen keeps) and
    ''' searches a screen without one: the screen keeps no report file, so a report name typed and saved next does not
    ''' take the earlier screen's report.
    ''' </summary>
    <Fact>
    Public Sub Tela_sem_relatorio_carregada_depois_de_outra_nao_guarda_o_arquivo_da_anterior()
        Dim Arquivo As String = Nothing
        Dim Codigo As String = Nothing
        Dim Copia = Path.GetTempFileName()
        Try
            Tela_Teste.Na_Filial("formularios",
                "CREATE TABLE SEL_FORMULARIOS (CD_FORMULARIO INT, CD_USUARIO INT, DS_LOGIN VARCHAR(20), CD_USUARIOAT INT, CD_MODULO INT, " &
                "DS_MODULO VARCHAR(40), DS_LOGINAT VARCHAR(20), DS_FORMULARIO VARCHAR(60), DS_NOMEFORM VARCHAR(60), DS_ENDERECO_FORMULARIO VARCHAR(60), " &
                "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_NOME_RELATORIO VARCHAR(60), IM_RELATORIO BYTEA, X_STATUS INT, " &
                "X_EXIBIR_GRUPO_RELATORIOS INT, X_CAMPO_PESQUISA INT, X_UTILIZA_DADOS_ADICIONAIS INT, DS_REGRA_OBS VARCHAR(60)); " &
                "INSERT INTO SEL_FORMULARIOS (CD_FORMULARIO, CD_MODULO, DS_FORMULARIO, DS_NOMEFORM, X_EXIBIR_GRUPO_RELATORIOS, X_UTILIZA_DADOS_ADICIONAIS) " &
                "VALUES (2, 1, 'SETORES', 'frm_Setor', 0, 0)",
                AddressOf Tela_Teste.Sem_Dialeto,
                Sub()
                    Using Tela As New frm_Formularios
                        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute("SELECT True AS X_INCLUIR, True AS X_EXCLUIR, True AS X_ALTERAR")
                        Tela_Teste.Definir(Tela, "TbPermissoes", Rs)
                        Tela_Teste.Definir(Tela, "TbFormularios", New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                        Tela_Teste.Definir(Tela, "Caminho_Arquivo", Copia)
                        Variaveis.Codigo_Pesquisado = 2
                        Tela_Teste.Chamar(Tela, "Localizar")
                        Codigo = Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text
                        Arquivo = CStr(GetType(frm_Formularios).GetField("Caminho_Arquivo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela))
                    End Using
                End Sub)
        Finally
            File.Delete(Copia)
        End Try
        Assert.Equal("2", Codigo)
        Assert.Equal("", Arquivo)
    End Sub

End Class
