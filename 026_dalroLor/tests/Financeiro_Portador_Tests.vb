Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The bearer screen (frm_Financeiro_Portador) as its designer builds it, with the main window built, for company 1,
''' branch 1 and user 1 (Tela_Teste.Na_Filial), in pt-BR, on a schema of the test. The screen's recordset reads and
''' writes the record through its view DBO.SEL_FINANCEIRO_PORTADOR, here a table in a schema dbo, on an untranslated
''' connection of its own (Sem_Dialeto drops "DBO.", and the write-back needs the provider's own commands).
''' </summary>
Public Class Financeiro_Portador_Tests

    ''' <summary>
    ''' The user loads bearer 5, renames it and empties the code box before saving: bearer 5 takes the new name and no
    ''' second bearer is added.
    ''' </summary>
    <Fact>
    Public Sub Gravar_com_codigo_apagado_altera_o_portador_carregado()
        Dim Portadores As String() = Nothing
        Tela_Teste.Na_Filial("portador_codigo",
            "CREATE TABLE TBL_FINANCEIRO_PORTADOR (CD_PORTADOR INT PRIMARY KEY, DS_PORTADOR VARCHAR(40)); " &
            "INSERT INTO TBL_FINANCEIRO_PORTADOR VALUES (5, 'BANCO A')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                ' The server's date is read on the program's connection entry, whose search path is public.
                ConexaoBd.CnBanco.Execute("CREATE OR REPLACE FUNCTION public.GETDATE () RETURNS TIMESTAMP LANGUAGE SQL AS 'SELECT LOCALTIMESTAMP'")
                Dim Propria As New ADODB.Connection
                Propria.Open(Tela_Teste.Conexao())
                Propria.Execute("CREATE SCHEMA IF NOT EXISTS dbo")
                Propria.Execute("DROP TABLE IF EXISTS dbo.SEL_FINANCEIRO_PORTADOR")
                Propria.Execute("CREATE TABLE dbo.SEL_FINANCEIRO_PORTADOR (CD_PORTADOR INT PRIMARY KEY, DS_PORTADOR VARCHAR(40), NR_BANCO INT, " &
                    "CD_USUARIO INT, CD_USUARIOAT INT, DT_CADASTRO TIMESTAMP, DT_ATUALIZACAO TIMESTAMP, DS_LOGIN VARCHAR(20), DS_LOGINAT VARCHAR(20), DS_BANCO VARCHAR(40))")
                Propria.Execute("INSERT INTO dbo.SEL_FINANCEIRO_PORTADOR VALUES (5, 'BANCO A', 1, 1, 1, '2026-01-01', '2026-01-01', 'ADM', 'ADM', 'BANCO DO BRASIL')")
                Try
                    Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                    Using Tela = Tela_Teste.Desenhada(Of frm_Financeiro_Portador)()
                        ' What Load gives the screen's recordset.
                        Tela_Teste.Definir(Tela, "TbPortador", New ADODB.Recordset With {.ActiveConnection = Propria, .CursorLocation = ADODB.CursorLocationEnum.adUseClient})
                        Variaveis.Codigo_Pesquisado = 5
                        Tela_Teste.Chamar(Tela, "Localizar")
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Portador").Text = "BANCO B"
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Codigo").Text = ""
                        Tela_Teste.Achar(Of ToolStrip)(Tela, "bar_Menu").Items.Find("btn_Salvar", True)(0).Enabled = True
                        Tela_Teste.Chamar(Tela, "Gravar", CByte(0))
                    End Using
                    Dim Lidos As ADODB.Recordset = Propria.Execute("SELECT CD_PORTADOR || ' ' || DS_PORTADOR FROM dbo.SEL_FINANCEIRO_PORTADOR ORDER BY 1")
                    Dim Lista As New List(Of String)
                    Do While Not Lidos.EOF
                        Lista.Add(CStr(Lidos.Fields(0).Value))
                        Lidos.MoveNext()
                    Loop
                    Lidos.Close()
                    Portadores = Lista.ToArray()
                Finally
                    Propria.Execute("DROP TABLE IF EXISTS dbo.SEL_FINANCEIRO_PORTADOR")
                    Propria.Close()
                    ConexaoBd.CnBanco.Execute("DROP FUNCTION IF EXISTS public.GETDATE ()")
                End Try
            End Sub)
        Assert.Equal({"5 BANCO B"}, Portadores)
    End Sub

End Class
