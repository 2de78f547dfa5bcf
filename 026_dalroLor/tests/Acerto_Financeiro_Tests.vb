Imports System.ComponentModel
Imports System.Data
Imports dalroLor

''' <summary>
''' The financial settlement's detail screens as a user fills them, with the main window standing without its
''' WPF login (Tela_Teste.Na_Filial): the received cheque's bank code and the user's allowed operations.
''' </summary>
Public Class Acerto_Financeiro_Tests

    <Fact>
    Public Sub Cheque_recebido_deixa_o_banco_ja_validado_sem_prender_o_foco()
        Tela_Teste.Na_Filial("acerto_cheque_bacen",
            "CREATE TABLE TBL_FINANCEIRO_CONTA_CORRENTE_BACEN (CD_BACEN INT, DS_BANCO VARCHAR(60), NR_BANCO VARCHAR(10)); " &
            "INSERT INTO TBL_FINANCEIRO_CONTA_CORRENTE_BACEN VALUES (5, 'BANCO DO BRASIL', '001');",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Using Tela As New frmAcertoFinanceiroChequesRecebidos
                    Tela.CreateControl()
                    Dim Bacen = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Bacen")
                    ' The bank number typed is looked up and replaced by the bank's code.
                    Variaveis.txt_DescCampo = ""
                    Bacen.Text = "001"
                    Bacen.Modified = True
                    Dim Digitado As New CancelEventArgs
                    Tela_Teste.Levantar(Bacen, "OnValidating", Digitado)
                    Assert.False(Digitado.Cancel)
                    Assert.Equal("5", Bacen.Text)
                    Assert.Equal("001 - BANCO DO BRASIL", Tela_Teste.Achar(Of Label)(Tela, "lbl_Bacen").Text)

                    ' Clicked back in and out: the clicked field got the focus first, so the text kept on entry is
                    ' another field's. The bank stays as it is and the focus may leave.
                    Variaveis.txt_DescCampo = ""
                    Dim Saida As New CancelEventArgs
                    Tela_Teste.Levantar(Bacen, "OnValidating", Saida)
                    Assert.False(Saida.Cancel)
                    Assert.Equal("5", Bacen.Text)
                    Assert.Equal("", Tela_Teste.Erros_Principal().GetError(Bacen))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Operacao_ja_permitida_ao_usuario_nao_e_gravada_de_novo_pelo_botao_salvar()
        Dim Mostradas = Tela_Teste.Na_Filial("acerto_usuario_operacao",
            "CREATE TABLE TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO (CD_USUARIO INT, CD_OPERACAO INT); " &
            "INSERT INTO TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO VALUES (3, 7);",
            AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Dim Tela = Tela_Teste.Desenhada(Of frmUsuariosOperacoesAcertoFinanceiro)()
                Try
                    Tela.CreateControl()
                    ' The grid holds the user's operations, as the screen loads them.
                    Dim Operacoes As New DataTable
                    Operacoes.Columns.Add("CD_OPERACAO", GetType(Integer))
                    Operacoes.Rows.Add(7)
                    Tela_Teste.Achar(Of DataGridView)(Tela, "dgvDetalhamento").DataSource = Operacoes
                    Tela_Teste.Achar(Of TextBox)(Tela, "txtCodigo").Text = "3"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txtOperacao").Text = "7"
                    CType(Tela.GetType().GetProperty("btnSalvar", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Tela), ToolStripItem).Enabled = True

                    Assert.False(CBool(Tela_Teste.Chamar(Tela, "Gravar")))
                    Assert.Equal({"3"}, Tela_Teste.Linhas("SELECT CD_USUARIO FROM TBL_USUARIO_OPERACAO_PERMITIDA_ACERTO_FINANCEIRO WHERE CD_OPERACAO = 7"))
                Finally
                    Tela.Dispose()
                End Try
            End Sub)
        Assert.Contains("Operação já cadastrada para esse usuário", Mostradas)
    End Sub

End Class
