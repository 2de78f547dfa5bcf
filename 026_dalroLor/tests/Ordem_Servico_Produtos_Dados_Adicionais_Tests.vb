Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports dalroLor

''' <summary>
''' The production stages of a service order's tyre item (frm_Ordem_Servico_Produtos_Dados_Adicionais), as the screen
''' loads them, against a schema of this test in the PostgreSQL test database (SQL Server's dialect
''' translated: DBO., WITH (NOLOCK)). Each message box is answered by closing it.
''' </summary>
Public Class Ordem_Servico_Produtos_Dados_Adicionais_Tests

    Private Const Esquema As String = "osprod_1"

    ''' <summary>The columns of the order's items that the screen reads from SEL_ORDEM_SERVICO_ITENS.</summary>
    Private Const Colunas As String =
        "CD_COXIM_PREPARACAO_BANDA CD_DESENHO_PREPARACAO_BANDA CD_ID CD_OPERADOR_APLICACAO_BANDA " &
        "CD_OPERADOR_CIMENTACAO CD_OPERADOR_CONSERTO CD_OPERADOR_ENCHIMENTO CD_OPERADOR_ENVELOPAMENTO " &
        "CD_OPERADOR_ESCAREACAO CD_OPERADOR_INSPECAO_FINAL CD_OPERADOR_INSPECAO_INICIAL CD_OPERADOR_LIMPEZA " &
        "CD_OPERADOR_MONTAGEM CD_OPERADOR_NDI CD_OPERADOR_PREPARACAO_BANDA CD_OPERADOR_RASPAGEM " &
        "CD_OPERADOR_VULCANIZACAO CD_USUARIOAT DS_COXIM_PREPARACAO_BANDA DS_DESENHO_PREPARACAO_BANDA " &
        "DS_IDENTIFICACAO_DOT DS_IDENTIFICACAO_FOGO DS_LAUDO_INSPECAO_FINAL DS_LAUDO_INSPECAO_INICIAL DS_LOGIN " &
        "DS_LOGINAT DS_LONAS_INSPECAO_INICIAL DS_MATRICULA DS_OBS_APLICACAO_BANDA DS_OBS_CIMENTACAO " &
        "DS_OBS_CONSERTO DS_OBS_ENCHIMENTO DS_OBS_ENVELOPAMENTO DS_OBS_INSPECAO_FINAL DS_OBS_LIMPEZA " &
        "DS_OBS_MONTAGEM DS_OBS_NDI DS_OBS_PREPARACAO_BANDA DS_OBS_VULCANIZACAO DS_OPERADOR_APLICACAO_BANDA " &
        "DS_OPERADOR_CIMENTACAO DS_OPERADOR_CONSERTO DS_OPERADOR_ENCHIMENTO DS_OPERADOR_ENVELOPAMENTO " &
        "DS_OPERADOR_ESCAREACAO DS_OPERADOR_INSPECAO_FINAL DS_OPERADOR_INSPECAO_INICIAL DS_OPERADOR_LIMPEZA " &
        "DS_OPERADOR_MONTAGEM DS_OPERADOR_NDI DS_OPERADOR_PREPARACAO_BANDA DS_OPERADOR_RASPAGEM " &
        "DS_OPERADOR_VULCANIZACAO DS_SULCO_INSPECAO_INICIAL DT_APLICACAO_BANDA DT_ATUALIZACAO DT_CADASTRO " &
        "DT_CIMENTACAO DT_CONSERTO DT_ENCHIMENTO DT_ENVELOPAMENTO DT_ESCAREACAO DT_INSPECAO_FINAL DT_LIMPEZA " &
        "DT_MONTAGEM DT_NDI DT_PREPARACAO_BANDA DT_RASPAGEM DT_VULCANIZACAO HR_APLICACAO_BANDA HR_CIMENTACAO " &
        "HR_CONSERTO HR_ENCHIMENTO HR_ENVELOPAMENTO HR_ESCAREACAO HR_INICIAL_APLICACAO_BANDA HR_INICIAL_CIMENTACAO " &
        "HR_INICIAL_CONSERTO HR_INICIAL_ENCHIMENTO HR_INICIAL_ENVELOPAMENTO HR_INICIAL_ESCAREACAO " &
        "HR_INICIAL_INSPECAO_FINAL HR_INICIAL_LIMPEZA HR_INICIAL_MONTAGEM HR_INICIAL_NDI " &
        "HR_INICIAL_PREPARACAO_BANDA HR_INICIAL_RASPAGEM HR_INICIAL_VULCANIZACAO HR_INSPECAO_FINAL HR_LIMPEZA " &
        "HR_MONTAGEM HR_NDI HR_PREPARACAO_BANDA HR_RASPAGEM HR_VULCANIZACAO NR_ALTURA NR_AR_ENVELOPAMENTO " &
        "NR_BICO_VULCANIZACAO NR_CICLO_VULCANIZACAO NR_CIRCUNFERENCIA_DESENHO_PREPARACAO_BANDA " &
        "NR_COMPRIMENTO_COXIM_PREPARACAO_BANDA NR_COMPRIMENTO_PREPARACAO_BANDA NR_COMPRIMENTO_RASPAGEM " &
        "NR_ENV_ENVELOPAMENTO NR_FICHA_OS NR_LARGURA NR_LARGURA_COXIM_PREPARACAO_BANDA NR_LARGURA_RASPAGEM " &
        "NR_MANCHAO_DOIS_CONSERTO NR_MANCHAO_HUM_CONSERTO NR_MANCHAO_QUATRO_CONSERTO NR_MANCHAO_TRES_CONSERTO " &
        "NR_PROT_ENVELOPAMENTO NR_QUADRANTE_DOIS_CONSERTO NR_QUADRANTE_HUM_CONSERTO NR_QUADRANTE_QUATRO_CONSERTO " &
        "NR_QUADRANTE_TRES_CONSERTO NR_RAIO_RASPAGEM NR_TEMPO_VULCANIZACAO X_ANGULO_C_RASPAGEM X_ANGULO_R_RASPAGEM " &
        "X_APROVADO_INSPECAO_INICIAL X_APROVADO_NDI X_BGW_ESCAREACAO X_BSW_ESCAREACAO X_BTW_ESCAREACAO " &
        "X_CONSERTO_TIPO_SERVICO X_DPC_INSPECAO_FINAL X_EXCESSO_ESCAREACAO X_OK_INSPECAO_FINAL " &
        "X_PRESSAO_INSPECAO_FINAL X_RECUSADO_INSPECAO_FINAL X_REFORCO_CONSERTO X_REFORMA_TIPO_SERVICO " &
        "X_REPROCESSAR_INSPECAO_FINAL X_REPROCESSO_INSPECAO_INICIAL X_REPROVADO_INSPECAO_INICIAL X_REPROVADO_NDI " &
        "X_RET_CINTA_ESCAREACAO X_TEMPERATURA_INSPECAO_FINAL X_TENTATIVA_CINCO_TIPO_SERVICO " &
        "X_TENTATIVA_DOIS_TIPO_SERVICO X_TENTATIVA_HUM_TIPO_SERVICO X_TENTATIVA_QUATRO_TIPO_SERVICO " &
        "X_TENTATIVA_TRES_TIPO_SERVICO X_VAZADO_CONSERTO"

    ''' <summary>
    ''' The order's items with every column above (flags false unless set, the quadrant, patch and envelope numbers as
    ''' text), as the view SEL_ORDEM_SERVICO_ITENS gives them to the screen.
    ''' </summary>
    Private Shared Function Tabelas(Insercao As String) As String
        Dim Definicoes = Colunas.Split(" "c).Select(
            Function(Coluna)
                If Coluna.StartsWith("X_") Then Return Coluna & " BOOLEAN NOT NULL DEFAULT FALSE"
                If Coluna.StartsWith("DT_") Then Return Coluna & " TIMESTAMP"
                If Coluna.StartsWith("CD_") Then Return Coluna & " INT"
                If Coluna.StartsWith("NR_") AndAlso Not {"NR_QUADRANTE_", "NR_MANCHAO_", "NR_ENV_", "NR_AR_", "NR_PROT_"}.Any(Function(p) Coluna.StartsWith(p)) Then Return Coluna & " NUMERIC"
                Return Coluna & " VARCHAR(60)"
            End Function)
        Return "CREATE TABLE SEL_ORDEM_SERVICO_ITENS (" & String.Join(", ", Definicoes) & "); " & Insercao
    End Function

    ''' <summary>
    ''' Runs Acao on a connection to this test's schema, which Tabelas fills first and which is dropped after, with item
    ''' 10 shown on the order's item screen (designer-built, made the program's frm_Ordem_Servico_Produtos) that the
    ''' screen reads its header from.
    ''' </summary>
    Private Shared Function Com_Banco(Insercao As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas(Insercao), AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Dim Forms = Tela_Teste.Formularios()
                Dim Item = Forms.GetType().GetField("m_frm_Ordem_Servico_Produtos", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                Using Produtos = Tela_Teste.Desenhada(Of frm_Ordem_Servico_Produtos)()
                    Achar(Of Label)(Produtos, "lbl_ID").Text = "10"
                    Item.SetValue(Forms, Produtos)
                    Try
                        Acao()
                    Finally
                        Item.SetValue(Forms, Nothing)
                    End Try
                End Using
            End Sub)
    End Function

    ''' <summary>The screen as its constructor builds it, for a user with every right, its recordset on the schema.</summary>
    Private Shared Function Tela_Dados() As frm_Ordem_Servico_Produtos_Dados_Adicionais
        Dim Tela As New frm_Ordem_Servico_Produtos_Dados_Adicionais
        GetType(frm_Ordem_Servico_Produtos_Dados_Adicionais).GetField("TbPermissoes", BindingFlags.Instance Or BindingFlags.NonPublic).
            SetValue(Tela, ConexaoBd.CnBanco.Execute("SELECT TRUE AS X_INCLUIR, TRUE AS X_EXCLUIR, TRUE AS X_ALTERAR"))
        Dim Registro = CType(GetType(frm_Ordem_Servico_Produtos_Dados_Adicionais).GetField("Tb_DadosAdicionais", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Tela), ADODB.Recordset)
        Registro.ActiveConnection = ConexaoBd.CnBanco
        Registro.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Return Tela
    End Function

    Private Shared Sub Chamar(Tela As Form, Metodo As String, ParamArray Argumentos As Object())
        Tela.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Tela, Argumentos)
    End Sub

    ''' <summary>
    ''' Item 10 was rejected at the initial inspection and had no repair (no quadrant or patch numbers), and operator 5
    ''' filled it: loading it ticks "rejected", not "reprocess", and goes on past the repair stage to show the operator.
    ''' </summary>
    <Fact>
    Public Sub Item_reprovado_sem_conserto_carrega_reprovado_e_as_etapas_seguintes()
        Dim Reprovado As Boolean, Reprocesso As Boolean
        Dim Operador As String = Nothing
        Com_Banco("INSERT INTO SEL_ORDEM_SERVICO_ITENS (CD_ID, X_REPROVADO_INSPECAO_INICIAL, CD_OPERADOR_ENCHIMENTO) VALUES (10, TRUE, 5)",
            Sub()
                Using Tela = Tela_Dados()
                    Variaveis.Codigo_Pesquisado = 10
                    Chamar(Tela, "Localizar")
                    Reprovado = Achar(Of RadioButton)(Tela, "X_Reprovado_Inspecao_Inicial").Checked
                    Reprocesso = Achar(Of RadioButton)(Tela, "X_Reprocesso_Inspecao_Inicial").Checked
                    Operador = Achar(Of TextBox)(Tela, "txt_Operador_Enchimento").Text
                End Using
            End Sub)
        Assert.True(Reprovado)
        Assert.False(Reprocesso)
        Assert.Equal("5", Operador)
    End Sub

End Class
