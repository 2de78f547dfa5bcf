Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The financial report (frm_Rel_Financeiro) as the user leaves its filter fields (their Validating), against a schema of
''' this test in the PostgreSQL test database (SQL Server's dialect translated: DBO., WITH (NOLOCK)). The fields mark
''' frm_Principal's ErrorProvider, which the report's run checks before it starts.
''' </summary>
Public Class Rel_Financeiro_Validacao_Filtros_Tests

    ''' <summary>Runs Acao on a designer-built financial report, with the main window's ErrorProvider, for user 1 in schema Esquema made by Tabelas.</summary>
    Private Shared Function No_Relatorio(Esquema As String, Tabelas As String, Acao As Action(Of frm_Rel_Financeiro, ErrorProvider)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Dim Erros = Tela_Teste.Erros_Principal()
                Using Tela = Tela_Teste.Desenhada(Of frm_Rel_Financeiro)()
                    Acao(Tela, Erros)
                End Using
            End Sub)
    End Function

    ''' <summary>
    ''' The user types service 99, which is no service, and the field is marked "Nenhum Registro com este Código."; then
    ''' the user clears the field and leaves it. The field is no longer marked, so the report can run without a service.
    ''' </summary>
    <Fact>
    Public Sub Servico_apagado_depois_de_um_codigo_inexistente_sai_sem_erro()
        Dim Antes As String = Nothing
        Dim Depois As String = Nothing
        No_Relatorio("rel_fin_servico_apagado",
            "CREATE TABLE TBL_MATERIAIS (CD_MATERIAL INT, DS_MATERIAL VARCHAR(60), VL_VENDA NUMERIC(14,2), X_SERVICO INT); " &
            "INSERT INTO TBL_MATERIAIS VALUES (7, 'INSTALACAO', 50, 1)",
            Sub(Tela, Erros)
                Dim Servico = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Servico")
                Tela_Teste.Sair_Do_Campo(Servico, "99")
                Antes = Erros.GetError(Servico)
                Tela_Teste.Sair_Do_Campo(Servico, "")
                Depois = Erros.GetError(Servico)
            End Sub)
        Assert.Equal("Nenhum Registro com este Código.", Antes)
        Assert.Equal("", Depois)
    End Sub

    ''' <summary>
    ''' The user clears the interest percentage (2,00) and leaves it. The field is formatted as 0,00, like the other
    ''' percentages.
    ''' </summary>
    <Fact>
    Public Sub Juros_apagado_vira_zero()
        Dim Juros As String = Nothing
        Dim Zero As String = Nothing
        No_Relatorio("rel_fin_juros_apagado", "SELECT 1",
            Sub(Tela, Erros)
                Dim Campo = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Pr_Juros")
                Campo.Text = "2,00"
                Tela_Teste.Sair_Do_Campo(Campo, "")
                Juros = Campo.Text
                Zero = Format(0.0, "Standard")
            End Sub)
        Assert.Equal(Zero, Juros)
    End Sub

End Class
