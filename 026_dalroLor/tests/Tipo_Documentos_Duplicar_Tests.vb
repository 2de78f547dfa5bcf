Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' The screen that copies the document types of one company to another (frm_Tipo_Documentos_Duplicar), against a
''' schema of this test in the PostgreSQL test database.
''' </summary>
Public Class Tipo_Documentos_Duplicar_Tests

    ''' <summary>SQL Server's dialect of the copy, for PostgreSQL.</summary>
    Private Shared Function Traducao(Sql As String) As String
        Return Regex.Replace(Tela_Teste.Sem_Dialeto(Sql), "SELECT TOP 1 ", "SELECT ", RegexOptions.IgnoreCase).Replace("getdate()", "now()")
    End Function

    ''' <summary>
    ''' Company 1 has the types 7 and 8, company 2 already has 8: duplicating 1 into 2 copies type 7 and leaves 8.
    ''' </summary>
    <Fact>
    Public Sub Duplicar_copia_os_tipos_que_faltam_na_empresa_destino()
        Dim Copiados As String() = Nothing
        Tela_Teste.Na_Filial("tipo_doc_duplicar",
            "CREATE TABLE Faturamento_Documentacao_Tipos (Empresa INT, Codigo INT, Incluido_Por VARCHAR(20), Alterado_Por VARCHAR(20), " &
            "Incluido_Data TIMESTAMP, Alterado_Data TIMESTAMP, Excluido_Por VARCHAR(20), Excluido_Data TIMESTAMP); " &
            "INSERT INTO Faturamento_Documentacao_Tipos (Empresa, Codigo) VALUES (1, 7), (1, 8), (2, 8)",
            AddressOf Traducao,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Tipo_Documentos_Duplicar)()
                    Achar(Of TextBox)(Tela, "txt_Empresa").Text = "1"
                    Achar(Of TextBox)(Tela, "txt_Empresa_Destino").Text = "2"
                    Chamar(Tela, "btn_Executar_Click", Tela, EventArgs.Empty)
                End Using
                Copiados = Tela_Teste.Linhas("SELECT Codigo || '/' || Incluido_Por FROM Faturamento_Documentacao_Tipos WHERE Empresa = 2 AND Incluido_Por IS NOT NULL")
            End Sub)
        Assert.Equal({"7/1"}, Copiados)
    End Sub

End Class
