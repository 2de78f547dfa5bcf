Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The cost centre and Pix key screens as a user drives them, against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., WITH (NOLOCK), GETDATE, ISNULL). The screens are not
''' shown; each message box is answered by closing it, which is no "No".
''' </summary>
Public Class Centro_Custos_Chaves_Pix_Tests

    Private Const Esquema As String = "centro_custos_chaves_pix_teste"

    Private Sub Abrir_Banco(Tabelas As String)
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
        Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, Function(Sql) Regex.Replace(Replace(Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", ""), "GETDATE()", "NOW()"), "\bISNULL\(", "COALESCE(", RegexOptions.IgnoreCase))
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
        ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
        ConexaoBd.CnBanco.Execute(Tabelas)
    End Sub

    Private Sub Fechar_Banco()
        ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
        ConexaoBd.CnBanco.Close()
        Tela_Teste.Definir_Principal(Nothing)
    End Sub

    ''' <summary>
    ''' Cost centre 3 has DRE expense 2 and movement setting 1; copying it gives centre 4 with the same two settings
    ''' (the copy left them out, so they were lost and reloading the copy failed on them).
    ''' </summary>
    <Fact>
    Public Sub Copia_de_centro_de_custo_leva_despesa_DRE_e_movimentacao()
        Dim Copia As String() = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Abrir_Banco("CREATE TABLE TBL_CUSTOS_CENTRO_CUSTOS (CD_CENTRO_CUSTO INT, CD_EMPRESA INT, CD_USUARIO INT, CD_USUARIOAT INT, DS_CENTRO_CUSTO TEXT, DS_CLASSIFICACAO TEXT, " &
                            "DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, X_TIPO INT, DS_OBS TEXT, X_ATIVO INT, NR_DESPESA_DRE INT, NR_CONFIG_MOVIMENTACAO INT); " &
                            "INSERT INTO TBL_CUSTOS_CENTRO_CUSTOS VALUES (3, " & Variaveis.Codigo_Empresa & ", 1, 1, 'FROTA', '1.01', NOW(), NOW(), 0, NULL, 1, 2, 1)")
                Try
                    Using Tela As New frm_Centro_Custos
                        Achar(Of Label)(Tela, "lbl_Cod").Text = "3"
                        Tela_Teste.Chamar(Tela, "Copiar_Registro")
                    End Using
                    Copia = Tela_Teste.Linhas("SELECT CD_CENTRO_CUSTO || ':' || COALESCE(NR_DESPESA_DRE::TEXT, 'NULL') || ':' || COALESCE(NR_CONFIG_MOVIMENTACAO::TEXT, 'NULL') FROM TBL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = 4")
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"4:2:1"}, Copia)
    End Sub

    ''' <summary>
    ''' Entity 9 has key DEF as default and key ABC. The user enters ABC again as a new default key and confirms
    ''' replacing the default: the duplicate is refused and DEF stays the default (all defaults were cleared first).
    ''' </summary>
    <Fact>
    Public Sub Chave_Pix_duplicada_marcada_padrao_nao_tira_o_padrao_existente()
        Dim Padroes As String() = Nothing
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Abrir_Banco("CREATE TABLE TBL_ENTIDADES_CHAVE_PIX (CD_ENTIDADES_CHAVE_PIX SERIAL, CD_ENTIDADE INT, CD_TIPO_CHAVE INT, DS_CHAVE TEXT, X_CHAVE_PADRAO INT, DS_OBS TEXT, " &
                            "CD_USUARIO INT, CD_USUARIOAT INT, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP); " &
                            "INSERT INTO TBL_ENTIDADES_CHAVE_PIX (CD_ENTIDADE, CD_TIPO_CHAVE, DS_CHAVE, X_CHAVE_PADRAO) VALUES (9, 4, 'DEF', 1), (9, 4, 'ABC', 0)")
                Try
                    Using Tela As New frm_ChavesPix
                        Achar(Of TextBox)(Tela, "txt_CdEntidade").Text = "9"
                        Achar(Of ComboBox)(Tela, "cmbTipoChave").SelectedIndex = 3
                        Achar(Of TextBox)(Tela, "txt_Chave").Text = "ABC"
                        Achar(Of ComboBox)(Tela, "cmbChavePadrao").SelectedIndex = 1
                        Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Salvar", True)(0).Enabled = True
                        Tela_Teste.Chamar(Tela, "Gravar", CByte(0))
                    End Using
                    Padroes = Tela_Teste.Linhas("SELECT DS_CHAVE FROM TBL_ENTIDADES_CHAVE_PIX WHERE X_CHAVE_PADRAO = 1")
                Finally
                    Fechar_Banco()
                End Try
            End Sub)
        Assert.Equal({"DEF"}, Padroes)
    End Sub

End Class
