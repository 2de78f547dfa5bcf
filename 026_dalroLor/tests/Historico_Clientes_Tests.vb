Imports System.Globalization
Imports System.Threading
Imports dalroLor

''' <summary>
''' The client history screen (frm_Historico_Clientes) as its designer builds it, with the main window built, for
''' company 1, branch 1 and user 1 (Tela_Teste.Na_Filial), on a schema of this test.
''' </summary>
Public Class Historico_Clientes_Tests

    Private Shared Function Na_Tela(Esquema As String, Tabelas As String, Acao As Action(Of frm_Historico_Clientes)) As List(Of String)
        Return Tela_Teste.Na_Filial(Esquema, Tabelas, AddressOf Tela_Teste.Sem_Dialeto,
            Sub()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Historico_Clientes)()
                    Acao(Tela)
                End Using
            End Sub)
    End Function

    ''' <summary>
    ''' The contracts of client 5 searched with a final date and no start date are listed, instead of the search
    ''' stopping on the blank start date.
    ''' </summary>
    <Fact>
    Public Sub Contratos_so_com_data_final_sao_listados()
        Dim Linhas As Integer = -1
        Na_Tela("hist_cli_contratos",
            "CREATE TABLE SEL_CONTRATOS_GESTAO (CD_CONTRATO INT, CD_ENTIDADE INT, DT_INICIO TIMESTAMP, DT_FIM TIMESTAMP, DS_ENTIDADE VARCHAR(40), " &
            "DS_SERVICO VARCHAR(40), DS_OBS VARCHAR(40), CD_SERVICO INT, CD_INDICE INT, DS_INDICE VARCHAR(40)); " &
            "INSERT INTO SEL_CONTRATOS_GESTAO (CD_CONTRATO, CD_ENTIDADE, DT_INICIO, DS_ENTIDADE) VALUES (1, 5, '2024-01-10', 'CLIENTE')",
            Sub(Tela)
                ' The constructor, which Desenhada leaves out, makes the screen's data sets.
                Tela_Teste.Definir(Tela, "Ds_Contratos", New DataSet)
                Tela_Teste.Definir(Tela, "Bs_Contratos", New BindingSource)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Entidade").Text = "5"
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtInicial").Text = ""
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = "31/01/2024"
                Tela_Teste.Chamar(Tela, "Contratos")
                Linhas = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Contratos").RowCount
            End Sub)
        Assert.Equal(1, Linhas)
    End Sub

    ''' <summary>
    ''' User 1 may see events of type 3 only: with the client box blank, the event of type 4 is not listed.
    ''' </summary>
    <Fact>
    Public Sub Eventos_sem_cliente_listam_so_os_tipos_permitidos()
        Dim Eventos As New List(Of String)
        Na_Tela("hist_cli_eventos",
            "CREATE TABLE SEL_USUARIOS_TIPO_EVENTOS (CD_CODUSUARIO INT, CD_TIPO INT); " &
            "INSERT INTO SEL_USUARIOS_TIPO_EVENTOS VALUES (1, 3); " &
            "CREATE TABLE SEL_ENTIDADES_EVENTOS (CD_EVENTO INT, CD_ENTIDADE INT, CD_TIPO_EVENTO INT, DT_EVENTO TIMESTAMP, DS_LOGIN_USUARIO_EVENTO VARCHAR(20), " &
            "DS_OBJETIVO VARCHAR(40), NR_PRIORIDADE INT, DS_TIPO_EVENTOS VARCHAR(20)); " &
            "INSERT INTO SEL_ENTIDADES_EVENTOS VALUES (1, 5, 3, '2024-01-10', 'ANA', 'VISITA', 1, 'VISITA'), (2, 6, 4, '2024-01-11', 'ANA', 'COBRANCA', 1, 'COBRANCA')",
            Sub(Tela)
                Tela_Teste.Achar(Of TextBox)(Tela, "txt_Entidade").Text = ""
                Tela_Teste.Chamar(Tela, "Eventos")
                For Each Linha As DataGridViewRow In Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Detalhamento").Rows
                    Eventos.Add(CStr(Linha.Cells("CD_EVENTO").Value))
                Next
            End Sub)
        Assert.Equal({"1"}, Eventos.ToArray())
    End Sub

    ''' <summary>
    ''' Receivables 1 parcel 12 and 11 parcel 2 are two titles: both balances are totaled.
    ''' </summary>
    <Fact>
    Public Sub Contas_a_receber_de_titulos_diferentes_somam_os_dois_saldos()
        Dim Saldo As Double = -1
        Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
                Using Tela = Tela_Teste.Desenhada(Of frm_Historico_Clientes)()
                    Dim Abas = Tela_Teste.Achar(Of TabControl)(Tela, "tab_Historicos")
                    Abas.SelectedTab = Abas.TabPages("tab_Contas_AReceber")
                    Dim Grade = Tela_Teste.Achar(Of DataGridView)(Tela, "dgv_Contas_AReceber")
                    For Each Titulo In {({1, 12, 10}), ({11, 2, 20})}
                        Dim Linha = Grade.Rows(Grade.Rows.Add())
                        Linha.Cells("CD_LANCAMENTO").Value = Titulo(0)
                        Linha.Cells("NR_PARCELA").Value = Titulo(1)
                        Linha.Cells("VL_SALDO").Value = CDbl(Titulo(2))
                        Linha.Cells("VL_JUROS_MENSAL").Value = 0.0
                        Linha.Cells("VL_MULTA_MENSAL").Value = 0.0
                    Next
                    Tela.Totalizar_Valores("", "", "0", "0")
                    Saldo = CDbl(Tela_Teste.Achar(Of Label)(Tela, "lbl_VlSaldo_Selecionado").Text)
                End Using
                Tela_Teste.Definir_Principal(Nothing)
            End Sub)
        Assert.Equal(30.0, Saldo)
    End Sub

End Class
