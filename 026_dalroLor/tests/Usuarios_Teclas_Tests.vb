Imports System.Reflection
Imports dalroLor

''' <summary>
''' The user's shortcut-key screen (frm_Usuarios_Teclas) as it saves, against a schema of this test in the
''' PostgreSQL test database.
''' </summary>
Public Class Usuarios_Teclas_Tests

    ''' <summary>
    ''' User 5 has no row yet in the key table; the keys picked on the screen (New on F2) are saved as a new row.
    ''' </summary>
    <Fact>
    Public Sub Teclas_de_usuario_ainda_sem_linha_sao_gravadas()
        Dim Gravadas As String() = Nothing
        ' The screen's recordset writes its row back through the provider's command builder, which takes the plain
        ' connection only: its SQL names the table as DBO.TBL_TECLAS_USUARIO, so the table stands in a schema dbo.
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Dim Forms = Tela_Teste.Formularios()
                Dim Instancia = Forms.GetType().GetField("m_frm_Usuarios", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Try
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA IF NOT EXISTS dbo")
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_TECLAS_USUARIO")
                    ConexaoBd.CnBanco.Execute("CREATE TABLE dbo.TBL_TECLAS_USUARIO (CD_ID SERIAL, CD_USUARIO INT, CD_NOVO INT, CD_EDITAR INT, CD_EXCLUIR INT, CD_PESQUISAR INT, " &
                                              "CD_IMPRIMIR INT, CD_SALVAR INT, CD_CANCELAR INT, CD_AJUDA INT, CD_INFOTAB INT, CD_SAIR INT, CD_CAMPO_PESQ INT)")
                    Dim Usuarios = Tela_Teste.Desenhada(Of frm_Usuarios)()
                    Instancia.SetValue(Forms, Usuarios)
                    Achar(Of Label)(Usuarios, "lbl_Cod").Text = "5"
                    Using Tela As New frm_Usuarios_Teclas
                        Tela_Teste.Definir(Tela, "TbUsuarios_Teclas", New ADODB.Recordset With {.ActiveConnection = ConexaoBd.CnBanco, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                        Achar(Of ComboBox)(Tela, "cmb_Novo").Text = "F2"
                        Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Salvar", True)(0).Enabled = True
                        Tela_Teste.Chamar(Tela, "Gravar", CByte(0))
                    End Using
                    Gravadas = Tela_Teste.Linhas("SELECT CD_USUARIO || ':' || CD_NOVO FROM dbo.TBL_TECLAS_USUARIO")
                Finally
                    Instancia.SetValue(Forms, Nothing)
                    ConexaoBd.CnBanco.Execute("DROP TABLE IF EXISTS dbo.TBL_TECLAS_USUARIO")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
        Assert.Equal({"5:113"}, Gravadas)
    End Sub

End Class
