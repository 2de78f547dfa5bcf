Imports dalroLor

''' <summary>
''' The client register (frm_Clientes) as a user drives it, on a schema of this test in the PostgreSQL test database,
''' for company 1, branch 1 and user 1.
''' </summary>
Public Class Clientes_Tests

    ''' <summary>
    ''' Client 5, already saved with traveller document AB123456, is on screen and saved again while duplicate entities
    ''' are not allowed: its own document is no duplicate, so no "already registered" message and the save goes on.
    ''' </summary>
    <Fact>
    Public Sub Cliente_salvo_com_seu_documento_de_viajante_nao_e_duplicado_de_si_mesmo()
        Dim Duplicado As Boolean = True
        Dim Permitir = Variaveis.X_Permitir_Entidade_Duplicada
        Variaveis.X_Permitir_Entidade_Duplicada = False
        Dim Mensagens As List(Of String) = Nothing
        Try
            Mensagens = Tela_Teste.Na_Filial("cliente_viajante",
                "CREATE FUNCTION NUMEROS_STRING(VARCHAR) RETURNS VARCHAR AS 'SELECT $1' LANGUAGE SQL; " &
                "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_CPFCNPJ VARCHAR(20), DS_ENTIDADE VARCHAR(60), NR_IE VARCHAR(20), " &
                "DS_FILIAL_ENTIDADE VARCHAR(20), DS_DOCUMENTO_VIAJANTE VARCHAR(20)); " &
                "INSERT INTO TBL_ENTIDADES VALUES (5, '', 'JOAO VIAJANTE', '', NULL, 'AB123456')",
                AddressOf Tela_Teste.Sem_Dialeto,
                Sub()
                    Using Tela = Tela_Teste.Desenhada(Of frm_Clientes)()
                        Tela_Teste.Achar(Of TextBox)(Tela, "txt_Codigo").Text = "5"
                        Tela_Teste.Achar(Of TextBox)(Tela, "txtNumeroDocumento").Text = "AB123456"
                        Duplicado = Tela.Verifica_DocumentoViajante()
                    End Using
                End Sub)
        Finally
            Variaveis.X_Permitir_Entidade_Duplicada = Permitir
        End Try
        Assert.False(Duplicado)
        Assert.DoesNotContain(Mensagens, Function(m) m IsNot Nothing AndAlso m.ToUpperInvariant().Contains("CADASTRADO"))
    End Sub

    ''' <summary>Payment method pasted as "1,5" into the client's payment method box: the box is marked and holds focus.</summary>
    <Fact>
    Public Sub Forma_de_pagamento_colada_com_virgula_segura_o_campo()
        Dim Segurou As Boolean = False
        Tela_Teste.Na_Filial("cliente_forma_pagamento",
            "CREATE TABLE TBL_FINANCEIRO_FORMAS_PAGAMENTO (CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(60), X_ATIVO INT); " &
            "INSERT INTO TBL_FINANCEIRO_FORMAS_PAGAMENTO VALUES (15, 'BOLETO', 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Clientes)()
                    Segurou = Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_Forma_Pagamento"), "1,5")
                End Using
            End Sub)
        Assert.True(Segurou)
    End Sub

    ''' <summary>
    ''' Client 5, linked to e-Doc id 77, on screen: typing another valid CPF and leaving the box, without saving, leaves
    ''' the stored e-Doc id as it was.
    ''' </summary>
    <Fact>
    Public Sub Cpf_digitado_sem_salvar_nao_apaga_o_vinculo_edoc()
        Dim Vinculo As String() = Nothing
        Tela_Teste.Na_Filial("cliente_edoc",
            "CREATE FUNCTION LIMPAR_CNPJ_ALFANUMERICO(VARCHAR) RETURNS VARCHAR AS 'SELECT $1' LANGUAGE SQL; " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_CPFCNPJ VARCHAR(20), DS_ENTIDADE VARCHAR(60), NR_IE VARCHAR(20), " &
            "DS_FILIAL_ENTIDADE VARCHAR(20), ID_CLIENTE_EDOC VARCHAR(20)); " &
            "INSERT INTO TBL_ENTIDADES VALUES (5, '111.444.777-35', 'MARIA', '', NULL, '77')",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela = Tela_Teste.Desenhada(Of frm_Clientes)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Codigo").Text = "5"
                    Tela_Teste.Sair_Do_Campo(Tela_Teste.Achar(Of TextBox)(Tela, "txt_NrCNPJ"), "52998224725")
                End Using
                Vinculo = Tela_Teste.Linhas("SELECT COALESCE(ID_CLIENTE_EDOC, '') FROM TBL_ENTIDADES")
            End Sub)
        Assert.Equal({"77"}, Vinculo)
    End Sub

End Class
