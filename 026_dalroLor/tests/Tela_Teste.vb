Imports System.ComponentModel
Imports System.Data
Imports System.Data.Common
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' Runs a piece of the program as the Windows Forms program runs it: on an STA thread of its own,
''' where each message box it shows is read and closed (a WinForms timer ticks inside the box's modal
''' loop; the box's text is read from Mono's MessageBoxForm).
''' </summary>
Friend Module Tela_Teste

    ''' <summary>A dialog the test works itself (a search it picks a row in), which Executar leaves open.</summary>
    Public Conduzido As Form

    ''' <summary>What the test types into the program's InputBox, which Executar then answers with OK; Nothing closes it.</summary>
    Public Digitado As String

    ''' <summary>The text of a message box that Executar answers Yes; every other box is closed.</summary>
    Public Respondido As String

    Public Function Executar(Acao As Action) As List(Of String)
        Dim Mostradas As New List(Of String)
        Dim Falha As Exception = Nothing
        Dim Linha As New Thread(Sub()
                                    Using Relogio As New System.Windows.Forms.Timer With {.Interval = 20}
                                        AddHandler Relogio.Tick, Sub()
                                                                     For Each Caixa In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                                                         Dim Texto = CStr(Caixa.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(Caixa))
                                                                         Mostradas.Add(Texto)
                                                                         If Respondido IsNot Nothing AndAlso Texto = Respondido Then Caixa.DialogResult = DialogResult.Yes Else Caixa.Close()
                                                                     Next
                                                                     ' The program's own dialogs (its error screen among them) are closed too.
                                                                     For Each Dialogo In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f IsNot Conduzido).ToArray()
                                                                         Mostradas.Add(Dialogo.Text)
                                                                         Dim Entrada = If(Digitado Is Nothing, Nothing, Dialogo.Controls.OfType(Of TextBox)().FirstOrDefault())
                                                                         If Entrada IsNot Nothing Then
                                                                             Entrada.Text = Digitado
                                                                             Dialogo.DialogResult = DialogResult.OK
                                                                         Else
                                                                             Dialogo.Close()
                                                                         End If
                                                                     Next
                                                                 End Sub
                                        Relogio.Start()
                                        Try
                                            Acao()
                                        Catch ex As Exception
                                            Falha = ex
                                        End Try
                                    End Using
                                End Sub)
        Linha.SetApartmentState(ApartmentState.STA)
        Linha.Start()
        Linha.Join()
        ' Mono's finalizer thread was found running when the test host crashed now and then: what this run left
        ' behind is finalized here, while no thread runs the program.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        If Falha IsNot Nothing Then Throw New Exception(Falha.Message, Falha)
        Return Mostradas
    End Function

    ''' <summary>The test database's connection string (stubs/ADODB/testdb-setup.sh writes it to /tmp/db-ready).</summary>
    Public Function Conexao() As String
        If File.Exists("/tmp/db-ready") Then Return File.ReadAllText("/tmp/db-ready").Trim()
        Return "Provider=MSDASQL.1;DSN=EnterpriseTest;UID=enterprise;PWD=enterprise"
    End Function

    ''' <summary>
    ''' The main window as its constructor builds it before the WPF login (the Form, then the designer's controls:
    ''' menus, status bar, image list, ErrorProvider, loading circle), made the program's default instance. frm_Principal
    ''' can't be built under Mono: its constructor opens the WPF login. Gives the window's ErrorProvider.
    ''' </summary>
    Public Function Principal_Sem_Login() As ErrorProvider
        Dim Principal = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(frm_Principal)), frm_Principal)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Principal, Nothing)
        GetType(frm_Principal).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Principal, Nothing)
        Definir_Principal(Principal)
        Return Erros_Principal()
    End Function

    ''' <summary>The main window that is the program's default instance.</summary>
    Public Function Principal() As Object
        Dim Forms = Formularios()
        Return Forms.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Forms)
    End Function

    ''' <summary>The ErrorProvider of the main window that is the program's default instance.</summary>
    Public Function Erros_Principal() As ErrorProvider
        Return CType(GetType(frm_Principal).GetProperty("ErrorProvider", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Principal()), ErrorProvider)
    End Function

    ''' <summary>
    ''' A screen as its designer builds it (the Form, then its controls and their Handles), without its constructor's
    ''' services and repositories, whose data context Mono no longer finds configured once a screen was built in this run.
    ''' </summary>
    Public Function Desenhada(Of T As Form)() As T
        Dim Tela = CType(Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(T)), T)
        GetType(Form).GetConstructor(Type.EmptyTypes).Invoke(Tela, Nothing)
        GetType(T).GetMethod("InitializeComponent", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Nothing)
        Return Tela
    End Function

    ''' <summary>The program's My.Forms, which holds the default instance of each screen.</summary>
    Public Function Formularios() As Object
        Return GetType(frm_Principal).Assembly.GetType("dalroLor.My.MyProject").GetProperty("Forms", BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Nothing)
    End Function

    Public Sub Definir_Principal(Principal As frm_Principal)
        Dim Forms = Formularios()
        Forms.GetType().GetField("m_frm_Principal", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Forms, Principal)
    End Sub

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method.</summary>
    Public Sub Levantar(Controle As Control, Metodo As String, Argumento As EventArgs)
        Controle.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {Argumento.GetType()}, Nothing).Invoke(Controle, {Argumento})
    End Sub

    ''' <summary>Enters the field, types the text and leaves it (its Validating); gives whether focus was held.</summary>
    Public Function Sair_Do_Campo(Campo As TextBox, Texto As String) As Boolean
        ' GotFocus (ComFocus) keeps the text the field had, so an unchanged field is not checked again.
        Variaveis.txt_DescCampo = Campo.Text
        Campo.Text = Texto
        Dim Saida As New CancelEventArgs
        Levantar(Campo, "OnValidating", Saida)
        Return Saida.Cancel
    End Function

    ''' <summary>Calls the screen's non-public method Metodo with Argumentos; gives what it returns.</summary>
    Public Function Chamar(Tela As Form, Metodo As String, ParamArray Argumentos As Object()) As Object
        Return Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Function

    ''' <summary>Sets the screen's non-public field Campo to Valor.</summary>
    Public Sub Definir(Tela As Form, Campo As String, Valor As Object)
        Tela.GetType().GetField(Campo, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(Tela, Valor)
    End Sub

    Public Function Achar(Of T As Control)(Tela As Form, Nome As String) As T
        Return CType(Tela.Controls.Find(Nome, True)(0), T)
    End Function

    ''' <summary>The first column of each row that Sql gives on the open connection, as text.</summary>
    Public Function Linhas(Sql As String) As String()
        Dim Lidas As New List(Of String)
        Dim Rs As ADODB.Recordset = ConexaoBd.CnBanco.Execute(Sql)
        Do While Not Rs.EOF
            Lidas.Add(CStr(Rs.Fields(0).Value))
            Rs.MoveNext()
        Loop
        Rs.Close()
        Return Lidas.ToArray()
    End Function

    ''' <summary>
    ''' CREATE TABLE Nome with the columns listed (comma-separated): a column given with its type keeps it; otherwise DT_
    ''' columns are dates, DS_ columns text and the others numbers.
    ''' </summary>
    Public Function Tabela_Relatorio(Nome As String, Colunas As String) As String
        Dim Definicoes As New List(Of String)
        For Each Coluna In Colunas.Split(","c).Select(Function(c) c.Trim())
            If Coluna.Contains(" ") Then
                Definicoes.Add(Coluna)
            ElseIf Coluna.StartsWith("DT_") Then
                Definicoes.Add(Coluna & " TIMESTAMP")
            ElseIf Coluna.StartsWith("DS_") Then
                Definicoes.Add(Coluna & " VARCHAR(60)")
            Else
                Definicoes.Add(Coluna & " NUMERIC(14,2)")
            End If
        Next
        Return "CREATE TABLE " & Nome & " (" & String.Join(", ", Definicoes) & "); "
    End Function

    ''' <summary>
    ''' Runs Acao on a new connection (CnBanco) to schema Esquema of the test database, which is made anew and filled
    ''' by Tabelas first and dropped after; each command goes through Traducao before PostgreSQL runs it.
    ''' </summary>
    Public Sub Em_Esquema(Esquema As String, Tabelas As String, Traducao As Func(Of String, String), Acao As Action)
        ConexaoBd.CnBanco = New ADODB.Connection
        ConexaoBd.CnBanco.Open(Conexao())
        Traduzir_Comandos(ConexaoBd.CnBanco, Traducao)
        Try
            ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
            ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
            ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
            ConexaoBd.CnBanco.Execute(Tabelas)
            Acao()
        Finally
            ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
            ConexaoBd.CnBanco.Close()
            Definir_Principal(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs Acao as the program runs it (Executar), with the main window built, on schema Esquema made by Tabelas
    ''' (Em_Esquema, each command through Traducao), for company 1, branch 1 and user 1. The program's modules open their
    ''' data context on the login's "Empresarial" entry when they start, which Mono no longer finds once other tests
    ''' have built screens: it is read again first.
    ''' </summary>
    Public Function Na_Filial(Esquema As String, Tabelas As String, Traducao As Func(Of String, String), Acao As Action) As List(Of String)
        Return Executar(
            Sub()
                Principal_Sem_Login()
                System.Configuration.ConfigurationManager.RefreshSection("connectionStrings")
                Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Funcoes).TypeHandle)
                Em_Esquema(Esquema, Tabelas, Traducao,
                    Sub()
                        Variaveis.Codigo_Empresa = 1
                        Variaveis.Codigo_Filial = 1
                        Variaveis.Codigo_Usuario = 1
                        Acao()
                    End Sub)
            End Sub)
    End Function

    ''' <summary>SQL Server's dialect as most screens write it, for PostgreSQL: no " WITH (NOLOCK)" hint, no DBO. prefix.</summary>
    Public Function Sem_Dialeto(Sql As String) As String
        Return Replace(Replace(Sql, " WITH (NOLOCK)", ""), "DBO.", "", Compare:=CompareMethod.Text)
    End Function

    ''' <summary>
    ''' Hands every command of an open connection through Traducao before PostgreSQL runs it: the program writes
    ''' SQL Server's dialect (the " WITH (NOLOCK)" hint Abrir_RecordSet adds, dbo-qualified names, @@IDENTITY).
    ''' </summary>
    Public Sub Traduzir_Comandos(Conexao As ADODB.Connection, Traducao As Func(Of String, String))
        Dim Db As FieldInfo = GetType(ADODB.Connection).GetField("Db", BindingFlags.Instance Or BindingFlags.NonPublic)
        Db.SetValue(Conexao, New Conexao_Traduzida(CType(Db.GetValue(Conexao), DbConnection), Traducao))
    End Sub

    Private NotInheritable Class Conexao_Traduzida
        Inherits DbConnection
        Private ReadOnly Base As DbConnection
        Private ReadOnly Traducao As Func(Of String, String)
        Sub New(Base As DbConnection, Traducao As Func(Of String, String))
            Me.Base = Base
            Me.Traducao = Traducao
        End Sub
        Public Overrides Property ConnectionString As String
            Get
                Return Base.ConnectionString
            End Get
            Set(value As String)
                Base.ConnectionString = value
            End Set
        End Property
        Public Overrides ReadOnly Property Database As String
            Get
                Return Base.Database
            End Get
        End Property
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Base.DataSource
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Base.ServerVersion
            End Get
        End Property
        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Base.State
            End Get
        End Property
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Base.ChangeDatabase(databaseName)
        End Sub
        Public Overrides Sub Close()
            Base.Close()
        End Sub
        Public Overrides Sub Open()
            Base.Open()
        End Sub
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Base.BeginTransaction(isolationLevel)
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New Comando_Traduzido(Base.CreateCommand(), Traducao)
        End Function
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Base.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Private NotInheritable Class Comando_Traduzido
        Inherits DbCommand
        Private ReadOnly Base As DbCommand
        Private ReadOnly Traducao As Func(Of String, String)
        Sub New(Base As DbCommand, Traducao As Func(Of String, String))
            Me.Base = Base
            Me.Traducao = Traducao
        End Sub
        Public Overrides Property CommandText As String
            Get
                Return Base.CommandText
            End Get
            Set(value As String)
                Base.CommandText = Traducao(value)
            End Set
        End Property
        Public Overrides Property CommandTimeout As Integer
            Get
                Return Base.CommandTimeout
            End Get
            Set(value As Integer)
                Base.CommandTimeout = value
            End Set
        End Property
        Public Overrides Property CommandType As CommandType
            Get
                Return Base.CommandType
            End Get
            Set(value As CommandType)
                Base.CommandType = value
            End Set
        End Property
        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                Return Base.UpdatedRowSource
            End Get
            Set(value As UpdateRowSource)
                Base.UpdatedRowSource = value
            End Set
        End Property
        Public Overrides Property DesignTimeVisible As Boolean
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Base.Connection
            End Get
            Set(value As DbConnection)
            End Set
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Base.Parameters
            End Get
        End Property
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Base.Transaction
            End Get
            Set(value As DbTransaction)
                Base.Transaction = value
            End Set
        End Property
        Public Overrides Sub Cancel()
            Base.Cancel()
        End Sub
        Public Overrides Sub Prepare()
            Base.Prepare()
        End Sub
        Public Overrides Function ExecuteNonQuery() As Integer
            Return Base.ExecuteNonQuery()
        End Function
        Public Overrides Function ExecuteScalar() As Object
            Return Base.ExecuteScalar()
        End Function
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return Base.CreateParameter()
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Base.ExecuteReader(behavior)
        End Function
    End Class
End Module
