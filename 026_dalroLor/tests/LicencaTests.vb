Imports System.Reflection
Imports System.Runtime.Serialization
Imports dalroLor

''' <summary>
''' The licence check that runs when the company selection closes (frm_Empresa_Selecao.Verifica_Licenca_Server,
''' over TBL_CONFIGURACOES_PERSONALIZACAO): with no licence row, or with one made for another computer, the
''' program refuses. The database is a fresh PostgreSQL one reached through the ADODB stand-in, as the
''' program's CnBanco. The main window stands as the login leaves it: its WPF login can't run on Mono, so
''' the test builds the window's controls and puts it where the program keeps its default instance.
''' </summary>
Public Class LicencaTests
    Implements IDisposable

    Private ReadOnly Admin As New ADODB.Connection
    Private ReadOnly Nome As String = "dalrolor_" & Guid.NewGuid().ToString("N").Substring(0, 12)

    Public Sub New()
        Admin.Open(Tela_Teste.Conexao())
        Admin.Execute("CREATE DATABASE " & Nome)
        Admin.Execute("ALTER DATABASE " & Nome & " SET search_path TO dbo, public")
        CnBanco = New ADODB.Connection
        CnBanco.Open(Tela_Teste.Conexao() & ";Database=" & Nome)
        CnBanco.Execute("CREATE SCHEMA dbo")
        CnBanco.Execute("CREATE TABLE dbo.TBL_CONFIGURACOES_PERSONALIZACAO (NR_COMPUTADOR VARCHAR(100), NR_CODIGO_REGISTRO VARCHAR(200), " &
                        "DS_DATABASE VARCHAR(200), NR_ACESSOS_LIBERADOS VARCHAR(200), NR_EMPRESAS_LIBERADAS VARCHAR(200), DT_EXPIRACAO VARCHAR(200), " &
                        "CHECKSUM VARCHAR(200), NR_CNPJCPF VARCHAR(20), X_PDV_STANDALONE VARCHAR(200))")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If CnBanco.State = ADODB.ObjectStateEnum.adStateOpen Then CnBanco.Close()
        Admin.Execute("DROP DATABASE IF EXISTS " & Nome & " WITH (FORCE)")
        Admin.Close()
    End Sub

    Private Shared Sub Janela_Principal()
        Dim Formularios = GetType(frm_Principal).Assembly.GetType("dalroLor.My.MyProject").
            GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
        Dim Campo = Formularios.GetType().GetField("m_frm_Principal")
        If Campo.GetValue(Formularios) IsNot Nothing Then Return
        Dim Janela = FormatterServices.GetUninitializedObject(GetType(frm_Principal))
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Janela, Nothing)
        GetType(frm_Principal).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Janela, Nothing)
        Campo.SetValue(Formularios, Janela)
    End Sub

    Private Shared Function Verificar(ByRef Aceita As Boolean) As List(Of String)
        Dim Resultado As Boolean = True
        Dim Mostradas = Tela_Teste.Executar(Sub()
                                                Janela_Principal()
                                                Using Tela As New frm_Empresa_Selecao
                                                    Resultado = CBool(GetType(frm_Empresa_Selecao).GetMethod("Verifica_Licenca_Server", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing))
                                                End Using
                                            End Sub)
        Aceita = Resultado
        Return Mostradas
    End Function

    <Fact>
    Public Sub Sem_licenca_gravada_o_sistema_recusa()
        Dim Aceita As Boolean
        Dim Mostradas = Verificar(Aceita)

        Assert.False(Aceita)
        Assert.Contains(Mostradas, Function(m) m.Contains("Nenhuma Licença Encontrada"))
    End Sub

    <Fact>
    Public Sub Licenca_de_outro_computador_e_recusada()
        Dim Cripto As New Cryptografia
        Dim Sql As New ADODB.Command With {.ActiveConnection = CnBanco, .CommandText =
            "INSERT INTO dbo.TBL_CONFIGURACOES_PERSONALIZACAO (NR_COMPUTADOR, NR_CODIGO_REGISTRO, DS_DATABASE, NR_ACESSOS_LIBERADOS, NR_EMPRESAS_LIBERADAS, DT_EXPIRACAO, CHECKSUM, NR_CNPJCPF) VALUES (?, ?, ?, ?, ?, ?, ?, ?)"}
        Sql.Execute(Nothing, New Object() {"PC-1", Cripto.clsCrypto("PC-2", True), Cripto.clsCrypto(CnBanco.DefaultDatabase, True),
                                           Cripto.clsCrypto("010PC-2", True), Cripto.clsCrypto("001PC-2", True), Cripto.clsCrypto("31/12/2099PC-2", True), "X", "00000000000191"})
        Dim Aceita As Boolean = True
        Dim Mostradas = Verificar(Aceita)

        Assert.False(Aceita)
        Assert.Contains(Mostradas, Function(m) m.Contains("não confere"))
    End Sub
End Class
