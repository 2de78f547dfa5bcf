Imports System.Globalization
Imports System.Threading
Imports dalroLor
Imports Mivorio.Empresarial.Bibliotecas.Criptografias

''' <summary>
''' The approval window (frm_Autoriza_Credito) and the credit analysis's bank accounts (frm_Analise_Credito), on
''' designer-built screens, against a schema of this test in the PostgreSQL test database.
''' </summary>
Public Class Autoriza_Analise_Credito_Tests

    ''' <summary>
    ''' User 7 approved an earlier request; the window is opened again and cancelled: no approval and no approving
    ''' user are left for the caller.
    ''' </summary>
    <Fact>
    Public Sub Cancelar_a_autorizacao_nao_deixa_o_usuario_da_anterior()
        Dim Usuario As String = Nothing, Autorizou As Boolean = True
        Tela_Teste.Executar(
            Sub()
                Variaveis.Cod_Usuario_Autorizou_Desconto = "7"
                Variaveis.X_Autorizou_Credito = True
                Using Tela = Tela_Teste.Desenhada(Of frm_Autoriza_Credito)()
                    Tela_Teste.Chamar(Tela, "cmd_Cancelar_Click", Nothing, EventArgs.Empty)
                End Using
                Usuario = Variaveis.Cod_Usuario_Autorizou_Desconto
                Autorizou = Variaveis.X_Autorizou_Credito
            End Sub)
        Assert.Equal("", Usuario)
        Assert.False(Autorizou)
    End Sub

    ''' <summary>
    ''' Active user 7, allowed to approve an incoming invoice that differs from its purchase order, types code 7 and
    ''' the right password: the approval goes through, with user 7 as the approver, and no message.
    ''' </summary>
    <Fact>
    Public Sub Confirmar_com_usuario_e_senha_certos_autoriza()
        Dim Usuario As String = Nothing, Autorizou As Boolean = False
        Dim Senha As String = New CriptografiaServico().Cifra("1234")
        Dim Mensagens = Tela_Teste.Na_Filial("autoriza_credito",
            "CREATE TABLE TBL_USUARIOS (CD_CODUSUARIO INT, DS_LOGIN VARCHAR(30), DS_SENHA VARCHAR(60), DS_USUARIO VARCHAR(30), " &
            "PR_MAXIMO_DESCONTO_SAIDAS INT, PR_MAXIMO_DESCONTO_FINANCEIRO INT, VL_MAXIMO_DESCONTO_FINANCEIRO INT, " &
            "X_PERMITE_FINALIZAR_CONFERENCIA_CEGA INT, X_PERMITE_LANCAR_PEDIDO_ORDEM_COMPRA_REPETIDA INT, X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC INT, " &
            "X_PERMITIR_ZERAR_ITENS_ENTREGA_NF INT, X_AUTORIZA_VENDA_VALOR_ABAIXO_MINIMO INT, X_PERMITIR_DESBLOQUEAR_REGISTRO INT, " &
            "X_LIBERAR_QUANTIDADE_CONFERENCIA INT, X_LIBERAR_CODIGO_BARRAS_CONFERENCIA INT, X_AUTORIZAR_REQUISICAO INT, X_AUTORIZAR_ORCAMENTO INT, " &
            "X_AUTORIZA_COTA_MENSAL_ORDEM_COMPRA INT, X_AUTORIZA_PAGAMENTO INT, X_AUTORIZA_ENTREGA_PRODUTOS INT, X_AUTORIZA_CREDITO INT, " &
            "X_AUTORIZA_DESCONTO INT, X_AUTORIZA_ORDEM_COMPRA INT, X_AUTORIZA_COTACAO_COMPRA INT, X_DESBLOQUEAR_ULTIMA_COMPRA_VENCIDA INT, " &
            "X_AUTORIZA_VALOR_INFERIOR_MINIMO_CARTEIRA INT, X_AUTORIZA_FLEX_NEGATIVO INT, X_AUTORIZA_DIFERENCA_CONCILIACAO INT, " &
            "X_AUTORIZA_ULTRAPASSAR_VALOR_ORCADO_CENTRO_CUSTO INT, X_ATIVO INT); " &
            "INSERT INTO TBL_USUARIOS (CD_CODUSUARIO, DS_LOGIN, DS_SENHA, DS_USUARIO, X_AUTORIZA_NF_ENTRADA_QTDE_DIFERENTE_OC, X_ATIVO) " &
            "VALUES (7, 'GERENTE', '" & Senha & "', 'GERENTE', -1, 1)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Variaveis.frm_Chamou = "frm_Validacao_Importar_NF_Entrada"
                Using Tela = Tela_Teste.Desenhada(Of frm_Autoriza_Credito)()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Usuario").Text = "7"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Senha").Text = "1234"
                    Tela_Teste.Chamar(Tela, "cmd_Confirmar_Click", Nothing, EventArgs.Empty)
                End Using
                Variaveis.frm_Chamou = ""
                Usuario = Variaveis.Cod_Usuario_Autorizou_Desconto
                Autorizou = Variaveis.X_Autorizou_Credito
            End Sub)
        Assert.Empty(Mensagens)
        Assert.True(Autorizou)
        Assert.Equal("7", Usuario)
    End Sub

    ''' <summary>A new bank account of entity 15 saved with direct debit (DDA) set to "Não": it is stored as 0.</summary>
    <Fact>
    Public Sub Conta_nova_sem_DDA_grava_DDA_zero()
        Dim DDA As String() = Nothing
        Tela_Teste.Na_Filial("analise_credito_contas",
            "CREATE TABLE TBL_ANALISE_CREDITO_CONTAS (CD_ENTIDADE INT, CD_USUARIO INT, CD_USUARIOAT INT, CD_BACEN INT, DS_GERENTE VARCHAR(60), " &
            "NR_AGENCIA VARCHAR(20), NR_CONTA VARCHAR(20), NR_DV INT, NR_AGENCIA_DV INT, NR_MODALIDADE_PAGAMENTO INT, NR_TELEFONE VARCHAR(20), " &
            "DT_ABERTURA TIMESTAMP, X_UTILIZA_DDA INT, X_CONTA_POUPANCA INT, X_CONTA_PADRAO INT, CD_ENTIDADE_FAVORECIDO INT)",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Analise_Credito)()
                    Tela_Teste.Achar(Of Label)(Tela, "lbl_Cod").Text = "15"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Bacen").Text = "341"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtAbertura_Conta").Text = "01/03/2026"
                    Tela_Teste.Achar(Of ComboBox)(Tela, "cmb_Utiliza_DDA").SelectedIndex = 0
                    Tela_Teste.Achar(Of ComboBox)(Tela, "cmbContaPoupanca").SelectedIndex = 0
                    Tela_Teste.Achar(Of ComboBox)(Tela, "cmbContaPadrao").SelectedIndex = 0
                    Tela_Teste.Chamar(Tela, "btn_Salvar_Conta_Click", Nothing, EventArgs.Empty)
                End Using
                DDA = Tela_Teste.Linhas("SELECT X_UTILIZA_DDA FROM TBL_ANALISE_CREDITO_CONTAS WHERE CD_ENTIDADE = 15")
            End Sub)
        Assert.Equal({"0"}, DDA)
    End Sub

End Class
