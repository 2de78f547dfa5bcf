Imports System.Reflection
Imports dalroLor

''' <summary>
''' The stock requisition screen (frm_Requisicao) as a user saves it, against a schema of this test in the PostgreSQL
''' test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). The screen is not shown, so its error reports
''' stay silent; each message box is answered by closing it.
''' </summary>
Public Class Requisicao_Tests

    ''' <summary>
    ''' The branch checks work orders on its SKC server, which can't be reached, and the accounting account asks for a
    ''' work order. The user fills customer 1, branch 1 and both dates, leaves the work order blank and saves: the save
    ''' stops with the message that names the fields still to be corrected, and the work order keeps its mark.
    ''' </summary>
    <Fact>
    Public Sub Ordem_de_trabalho_obrigatoria_em_branco_impede_gravar_sem_servidor_SKC()
        Dim Marca As String = Nothing
        Dim Mensagens = Tela_Teste.Na_Filial("requisicao",
            "CREATE FUNCTION ISNULL(VARCHAR, VARCHAR) RETURNS VARCHAR LANGUAGE SQL AS 'SELECT COALESCE($1, $2)'; " &
            "CREATE TABLE TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS (CD_EMPRESA INT, CD_FILIAL INT, DS_ENDERECO_SERVIDOR_SKC VARCHAR(60), DS_BANCO_DADOS_SKC VARCHAR(60)); " &
            "INSERT INTO TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS VALUES (1, 1, '127.0.0.1', 'SKC'); " &
            "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_INCLUIR BOOLEAN, X_EXCLUIR BOOLEAN, X_ALTERAR BOOLEAN, NR_DIAS_ALTERAR_DADOS INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.Cod_Grupo_Usuario = ""
                Variaveis.X_Permissoes_Usuario_por_Filial = False
                Using Tela = Tela_Teste.Desenhada(Of frm_Requisicao)()
                    Dim Requisicao As New ADODB.Recordset
                    Requisicao.ActiveConnection = ConexaoBd.CnBanco
                    Requisicao.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Tela_Teste.Definir(Tela, "TbRequisicao", Requisicao)
                    Tela_Teste.Definir(Tela, "X_Obriga_OT", True)
                    Tela_Teste.Definir(Tela, "Ds_Endereco_Servidor_SKC", "127.0.0.1")
                    Tela_Teste.Definir(Tela, "Nr_Porta_SKC", "1")
                    Tela_Teste.Definir(Tela, "Ds_Banco_Dados_SKC", "SKC")
                    Tela_Teste.Definir(Tela, "Ds_Usuario_SKC", "skc")
                    Tela_Teste.Definir(Tela, "Ds_Senha_SKC", "skc")
                    CType(GetType(frm_Requisicao).GetProperty("btn_Salvar", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Tela), ToolStripButton).Enabled = True
                    Achar(Of TextBox)(Tela, "txt_Cliente").Text = "1"
                    Achar(Of TextBox)(Tela, "ed_Filial").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_DtEmissao").Text = "10/11/2026"
                    Achar(Of TextBox)(Tela, "txt_DtEntrega").Text = "10/11/2026"
                    Achar(Of TextBox)(Tela, "txt_Ordem_Trabalho").Text = ""
                    GetType(frm_Requisicao).GetMethod("Gravar", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, {CByte(0)})
                    Marca = Tela_Teste.Erros_Principal().GetError(Achar(Of TextBox)(Tela, "txt_Ordem_Trabalho"))
                End Using
            End Sub)
        Assert.Contains(Mensagens, Function(m) m IsNot Nothing AndAlso m.Contains("Existem Campos que ainda não Foram Válidados"))
        Assert.Equal("Ordem de Trabalho é Obrigatório.", Marca)
    End Sub

End Class
