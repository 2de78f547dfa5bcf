Imports System.ComponentModel
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports dalroLor

''' <summary>
''' Screens joined to the searches and checks they hand over to: the main window stands without its
''' login (Tela_Teste.Principal_Sem_Login), the program's connection reaches a schema of this test. The
''' program writes SQL Server's dialect: the test connection drops the NOLOCK hint and dbo, reads
''' TOP 0 as LIMIT 0 and CONVERT(VARCHAR, value, style) as a cast to text.
''' </summary>
Public Class Ligacoes_Tests

    Private Const Esquema As String = "t_ligacoes"

    Private Shared Function Traducao(Sql As String) As String
        Sql = Regex.Replace(Replace(Sql, " WITH (NOLOCK)", ""), "\bDBO\.", "", RegexOptions.IgnoreCase)
        Sql = Regex.Replace(Sql, "CONVERT\(VARCHAR, ([^,()]+), \d+\)", "CAST($1 AS VARCHAR)", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "^SELECT TOP 0 (.*)$", "SELECT $1 LIMIT 0", RegexOptions.IgnoreCase)
    End Function

    Private Shared Function No_Esquema(Tabelas As String, Acao As Action) As List(Of String)
        Return Tela_Teste.Executar(
            Sub()
                Tela_Teste.Principal_Sem_Login()
                ConexaoBd.CnBanco = New ADODB.Connection
                ConexaoBd.CnBanco.Open(Tela_Teste.Conexao())
                Tela_Teste.Traduzir_Comandos(ConexaoBd.CnBanco, AddressOf Traducao)
                Try
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Execute("CREATE SCHEMA " & Esquema)
                    ConexaoBd.CnBanco.Execute("SET search_path TO " & Esquema)
                    ConexaoBd.CnBanco.Execute(Tabelas)
                    Acao()
                Finally
                    ConexaoBd.CnBanco.Execute("DROP SCHEMA IF EXISTS " & Esquema & " CASCADE")
                    ConexaoBd.CnBanco.Close()
                    Tela_Teste.Definir_Principal(Nothing)
                End Try
            End Sub)
    End Function

    ''' <summary>
    ''' The import declaration screen shown (so the searches find it among the open forms) for a user with
    ''' every permission on it, in a schema with these tables too.
    ''' </summary>
    Private Shared Function Com_Declaracao(Tabelas As String, Acao As Action(Of DeclaracaoImportacaoView)) As List(Of String)
        Return No_Esquema(
            "CREATE TABLE SEL_PESQUISA_PERMISSOES_USUARIOS (DS_NOMEFORM VARCHAR(60), CD_CODUSUARIO INT, X_ACESSO BOOLEAN, X_INCLUIR BOOLEAN, X_ALTERAR BOOLEAN, X_EXCLUIR BOOLEAN); " &
            "INSERT INTO SEL_PESQUISA_PERMISSOES_USUARIOS VALUES ('DeclaracaoImportacaoView', 0, TRUE, TRUE, TRUE, TRUE); " & Tabelas,
            Sub()
                Variaveis.Codigo_Usuario = 0
                Variaveis.Cod_Grupo_Usuario = ""
                Variaveis.X_Permissoes_Usuario_por_Filial = False
                Using Di As New DeclaracaoImportacaoView
                    Di.Show()
                    Acao(Di)
                End Using
            End Sub)
    End Function

    ''' <summary>A search screen whose grid holds one row (code and name in these columns), Enter pressed on it.</summary>
    Private Shared Sub Escolher_Na_Grade(Pesquisa As Form, Coluna_Codigo As String, Coluna_Nome As String, Codigo As Integer, Nome As String)
        Dim Linhas As New DataTable
        Linhas.Columns.Add(Coluna_Codigo, GetType(Integer))
        Linhas.Columns.Add(Coluna_Nome, GetType(String))
        Linhas.Rows.Add(Codigo, Nome)
        Pesquisa.CreateControl()
        Dim Grade = Tela_Teste.Achar(Of DataGridView)(Pesquisa, "dgv_Pesquisa")
        Grade.DataSource = Linhas
        Tela_Teste.Levantar(Grade, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    <Fact>
    Public Sub Pesquisa_de_moeda_da_declaracao_de_importacao_devolve_codigo_e_descricao_aos_campos_da_tela()
        Dim Mensagens = Com_Declaracao(
            "CREATE TABLE SEL_FINANCEIRO_MOEDAS (CD_MOEDA INT, DS_MOEDA VARCHAR(40)); " &
            "INSERT INTO SEL_FINANCEIRO_MOEDAS VALUES (2, 'DOLAR'), (3, 'EURO')",
            Sub(Di)
                Using Pesquisa As New frm_PesqPadrao
                    ' btnMoeda_Click names the search after the screen's currency field; Centra_Pesquisa clears frm_Chamou.
                    Variaveis.frm_Nome = Di.Name & "_Moeda"
                    Variaveis.frm_Chamou = ""
                    Pesquisa.Show()
                    Dim Texto = Tela_Teste.Achar(Of TextBox)(Pesquisa, "txt_Texto")
                    Texto.Text = "3"
                    Tela_Teste.Levantar(Texto, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                    Dim Grade = Tela_Teste.Achar(Of DataGridView)(Pesquisa, "dgv_Pesquisa")
                    Assert.Equal(1, Grade.RowCount)
                    Tela_Teste.Levantar(Grade, "OnKeyDown", New KeyEventArgs(Keys.Enter))

                    Assert.Equal("3", Tela_Teste.Achar(Of TextBox)(Di, "txtMoeda").Text)
                    Assert.Equal("EURO", Tela_Teste.Achar(Of Label)(Di, "lblMoeda").Text)
                End Using
            End Sub)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Pesquisa_de_entidades_devolve_o_fornecedor_ao_campo_da_declaracao_de_importacao()
        Dim Mensagens = Com_Declaracao("",
            Sub(Di)
                ' btnFornecedor_Click names the search after the screen's supplier field.
                Variaveis.frm_Nome = Di.Name & "_Fornecedor"
                Using Pesquisa As New frm_PesqEntidades
                    Escolher_Na_Grade(Pesquisa, "CD_ENTIDADE", "DS_ENTIDADE", 5, "FORNECEDOR CINCO")
                End Using

                Assert.Equal("5", Tela_Teste.Achar(Of TextBox)(Di, "txtFornecedor").Text)
                Assert.Equal("FORNECEDOR CINCO", Tela_Teste.Achar(Of Label)(Di, "lblFornecedor").Text)
            End Sub)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Parcela_a_pagar_aceita_carteira_de_compra_e_recusa_carteira_de_venda()
        Dim Rotulos As New List(Of String), Recusas As New List(Of Boolean)
        Dim Mensagens = No_Esquema(
            "CREATE TABLE TBL_FINANCEIRO_CARTEIRA (CD_CARTEIRA INT, DS_CARTEIRA VARCHAR(40), X_BAIXAR_PARCELA_DEVOLUCAO INT, X_ATIVO INT, X_SOMENTE_COMPRA INT, X_SOMENTE_VENDA INT); " &
            "CREATE TABLE TBL_CARTEIRA_FILIAIS (CD_CARTEIRA INT, CD_FILIAL INT); " &
            "INSERT INTO TBL_FINANCEIRO_CARTEIRA VALUES (3, 'PAGAMENTOS', 0, 1, 1, 0), (4, 'RECEBIMENTOS', 0, 1, 0, 1)",
            Sub()
                Variaveis.Codigo_Filial = 1
                Using Tela As New frm_Financeiro_Titulos_APagar_Parcelas
                    Tela.CreateControl()
                    Dim Carteira = Tela_Teste.Achar(Of TextBox)(Tela, "txtCarteira")
                    For Each Codigo In {"3", "4"}
                        Variaveis.txt_DescCampo = ""
                        Carteira.Text = Codigo
                        Dim Saida As New CancelEventArgs
                        Tela_Teste.Levantar(Carteira, "OnValidating", Saida)
                        Recusas.Add(Saida.Cancel)
                        Rotulos.Add(Tela_Teste.Achar(Of Label)(Tela, "lblCarteira").Text)
                    Next
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        ' The title's own purchase wallet (frm_Financeiro_Titulos_APagar asks X_SOMENTE_COMPRA) goes; a sale wallet does not.
        Assert.Equal({False, True}, Recusas.ToArray())
        Assert.Equal({"PAGAMENTOS", "PAGAMENTOS"}, Rotulos.ToArray())
    End Sub

    <Fact>
    Public Sub Pesquisa_do_faturamento_agrupado_marca_devedor_o_cliente_com_titulo_vencido()
        Dim Pedidos As New List(Of String)
        Dim Colunas As String = "CD_PEDIDO INT, CD_EMPRESA INT, CD_FILIAL INT, CD_CLIENTE INT, DS_CLIENTE VARCHAR(40), CD_CARTEIRA INT, DS_CARTEIRA VARCHAR(40), " &
            "CD_FORMA_PAGAMENTO INT, DS_FORMA_PAGAMENTO VARCHAR(40), CD_TRANSPORTADOR INT, CD_TRANSPORTADOR_REDESPACHO INT, CD_VENDEDOR INT, CD_TIPO_PEDIDO INT, " &
            "DT_EMISSAO DATE, VL_TOTAL NUMERIC(12,2), DS_OBS VARCHAR(40)"
        Dim Titulos As String = "(CD_CLIENTE INT, DS_CLIENTE VARCHAR(40), NR_DOCUMENTO INT, NR_PARCELA INT, DT_VENCIMENTO DATE, VL_SALDO NUMERIC(12,2), X_BOLETO_AGRUPADO INT)"
        No_Esquema(
            "CREATE TABLE TBL_STATUS_GLOBAL (CD_STATUS INT, X_FINALIZACAO INT); " &
            "CREATE TABLE TBL_TIPO_PEDIDO (CD_TIPO_PEDIDO INT, DS_TIPO_PEDIDO VARCHAR(40), NR_DESTINO_GERAR_NF INT, CD_TIPO_DOCUMENTO INT); " &
            "CREATE TABLE SEL_PEDIDOS (" & Colunas & ", CD_STATUS INT); " &
            "CREATE TABLE TMP_PEDIDOS_FATURAMENTO_AGRUPADO (CD_USUARIO INT, " & Colunas & ", NR_DESTINO_GERAR_NF INT, CD_TIPO_DOCUMENTO INT, X_FATURAR INT, DS_INADIMPLENTE VARCHAR(3)); " &
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, NR_DIAS_LIBERAR_VENDAS INT); " &
            "CREATE TABLE TBL_EMPRESAS (CD_EMPRESA INT, NR_DIAS_LIBERAR_VENDAS INT); " &
            "CREATE TABLE SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA " & Titulos & "; " &
            "CREATE TABLE SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER " & Titulos & "; " &
            "INSERT INTO TBL_EMPRESAS VALUES (1, 5); " &
            "INSERT INTO SEL_PEDIDOS (CD_PEDIDO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE, DS_CLIENTE, DT_EMISSAO, VL_TOTAL, CD_STATUS) VALUES " &
            "(1, 1, 1, 10, 'DEVEDOR', CURRENT_DATE, 100, 1), (2, 1, 1, 11, 'EM DIA', CURRENT_DATE, 50, 1); " &
            "INSERT INTO SEL_FINANCEIRO_TITULOS_ARECEBER_PESQUISA VALUES (10, 'DEVEDOR', 7, 1, CURRENT_DATE - 30, 80, 0), (11, 'EM DIA', 8, 1, CURRENT_DATE + 30, 50, 0)",
            Sub()
                Variaveis.Codigo_Usuario = 1
                Variaveis.Codigo_Empresa = 1
                Variaveis.Dt_Servidor_Login = Date.Today.ToShortDateString()
                Using Tela As New frm_Pedidos_Faturamento_Agrupado
                    Tela.CreateControl()
                    Tela_Teste.Levantar(Tela, "OnKeyDown", New KeyEventArgs(CType(Variaveis.Cd_Pesquisar, Keys)))
                End Using
                Dim Linhas = ConexaoBd.CnBanco.Execute("SELECT CD_PEDIDO || ':' || COALESCE(DS_INADIMPLENTE, '') AS DS FROM TMP_PEDIDOS_FATURAMENTO_AGRUPADO ORDER BY CD_PEDIDO")
                Do While Not Linhas.EOF
                    Pedidos.Add(CStr(Linhas.Fields("DS").Value))
                    Linhas.MoveNext()
                Loop
            End Sub)
        ' Five days after its due date (TBL_EMPRESAS) the client's open receivable makes it a debtor.
        Assert.Equal({"1:SIM", "2:"}, Pedidos.ToArray())
    End Sub

    <Fact>
    Public Sub Historico_de_materiais_pesquisa_o_consumo_ate_a_data_final_sem_data_inicial()
        Dim Entradas As New List(Of Integer)
        Dim Mensagens = No_Esquema(
            "CREATE TABLE SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO (CD_ENTRADA INT, CD_FILIAL INT, CD_EMPRESA INT, CD_CLIENTE INT, CD_MATERIAL INT, " &
            "DT_ENTRADA DATE, DS_CLIENTE VARCHAR(40), NR_QUANTIDADE_APONTADA NUMERIC(12,2), VL_CUSTO_TOTAL_QUANTIDADE_APONTADA NUMERIC(12,2)); " &
            "INSERT INTO SEL_PESQUISA_HISTORICO_MATERIAIS_OP_CONSUMO VALUES (1, 1, 1, 3, 7, '2024-01-10', 'CLIENTE', 2, 20), (2, 1, 1, 3, 7, '2024-02-10', 'CLIENTE', 1, 10)",
            Sub()
                Using Tela As New frm_Historico_Materiais
                    Tela.CreateControl()
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_Produto").Text = "7"
                    Tela_Teste.Achar(Of TextBox)(Tela, "txt_DtFinal").Text = New Date(2024, 1, 31).ToShortDateString()
                    Dim Abas = Tela_Teste.Achar(Of TabControl)(Tela, "tab_Historico")
                    Abas.SelectedTab = Abas.TabPages("tab_Ordem_Producao_Consumo")
                    Tela_Teste.Levantar(Tela, "OnKeyDown", New KeyEventArgs(CType(Variaveis.Cd_Pesquisar, Keys)))
                    ' The search binds its rows to the screen's navigator; a failed one binds none.
                    For Each Linha As DataRowView In If(Tela_Teste.Achar(Of BindingNavigator)(Tela, "nav_Bar").BindingSource, New BindingSource)
                        Entradas.Add(CInt(Linha("CD_ENTRADA")))
                    Next
                End Using
            End Sub)
        Assert.Empty(Mensagens)
        ' With the start date left empty the range has no lower bound: the entry up to the final date.
        Assert.Equal({1}, Entradas.ToArray())
    End Sub

    ''' <summary>
    ''' The product search as the user ends it: its grid holds the product found (CD_MATERIAL 7, PARAFUSO)
    ''' and Enter is pressed on it. Before that the caller has set frm_Nome, and Centra_Pesquisa has cleared
    ''' frm_Chamou, which the search's Load sets to frm_Nome.
    ''' </summary>
    Private Shared Sub Escolher_Produto(Nome As String)
        Variaveis.frm_Nome = Nome
        Variaveis.frm_Chamou = Nome
        Using Pesquisa As New frm_PesqMateriais
            Escolher_Na_Grade(Pesquisa, "CD_MATERIAL", "DS_MATERIAL", 7, "PARAFUSO")
        End Using
    End Sub

    <Fact>
    Public Sub Pesquisa_de_produtos_devolve_o_codigo_que_o_relatorio_geral_de_compras_le_em_codigos_pesquisados()
        Dim Mensagens = No_Esquema("SELECT 1",
            Sub()
                ' btnProduto_Click names the search after the screen and, when it closes, puts
                ' codigos_Pesquisados into txtProduto.
                Variaveis.codigos_Pesquisados = ""
                Escolher_Produto("frmRelatorioGeralCompras")
                Assert.True(Variaveis.SelecionouRegistroPesquisa)
                Assert.Equal("7", Variaveis.codigos_Pesquisados)
            End Sub)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Pesquisa_de_produtos_devolve_o_produto_ao_relatorio_fiscal()
        Dim Devolvido As String = ""
        Dim Mensagens = No_Esquema("SELECT 1",
            Sub()
                Using Relatorio As New frm_Rel_Fiscal
                    Relatorio.Show()
                    ' btn_Produto_Click: frm_Nome = Mid(Me.Name, 1, 14).
                    Escolher_Produto(Mid(Relatorio.Name, 1, 14))
                    Devolvido = Tela_Teste.Achar(Of TextBox)(Relatorio, "txt_Produto").Text & " " & Tela_Teste.Achar(Of Label)(Relatorio, "lbl_Produto").Text
                End Using
            End Sub)
        ' The screen's own Load meets a schema without its tables; the search itself reports nothing.
        Assert.DoesNotContain(Mensagens, Function(m) m.Contains("_Pesq"))
        Assert.Equal("7 PARAFUSO", Devolvido)
    End Sub

    <Fact>
    Public Sub Pesquisa_de_produtos_aberta_pelo_botao_do_equipamento_devolve_o_equipamento()
        Dim Devolvido As String = ""
        Dim Mensagens = No_Esquema("SELECT 1",
            Sub()
                Using Tela As New frm_Entidades_Equipamentos
                    Tela.Show()
                    ' btn_Equipamento_Click: the button has the focus, frm_Nome = Me.Name.
                    Tela.ActiveControl = Tela_Teste.Achar(Of Button)(Tela, "btn_Equipamento")
                    Escolher_Produto(Tela.Name)
                    Devolvido = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Equipamento").Text & " " & Tela_Teste.Achar(Of Label)(Tela, "lbl_Equipamento").Text
                End Using
            End Sub)
        ' The screen's own Load meets a schema without its tables; the search itself reports nothing.
        Assert.DoesNotContain(Mensagens, Function(m) m.Contains("_Pesq"))
        Assert.Equal("7 PARAFUSO", Devolvido)
    End Sub

    <Fact>
    Public Sub Pesquisa_de_produtos_avisa_a_requisicao_que_um_produto_voltou()
        Dim Voltou As Boolean = False
        Dim Produto As String = ""
        Dim Mensagens = No_Esquema("SELECT 1",
            Sub()
                Using Tela As New frm_Requisicao_Simplificada
                    Tela.Show()
                    ' btn_Produto_Click clears the flag before the search and leaves when it is still False.
                    Tela.X_Retornou_Pesquisa_Produto = False
                    Escolher_Produto(Tela.Name)
                    Voltou = Tela.X_Retornou_Pesquisa_Produto
                    Produto = Tela_Teste.Achar(Of TextBox)(Tela, "txt_Produto").Text
                End Using
            End Sub)
        ' The screen's own Load meets a schema without its tables; the search itself reports nothing.
        Assert.DoesNotContain(Mensagens, Function(m) m.Contains("_Pesq"))
        Assert.True(Voltou)
        Assert.Equal("7", Produto)
    End Sub

    ''' <summary>The document type search as the user ends it: type 4 (VENDA) in its grid and Selecionar.</summary>
    Private Shared Sub Escolher_Tipo_Documento(Nome As String)
        Variaveis.frm_Nome = Nome
        Dim Linhas As New DataTable
        Linhas.Columns.Add("CD_TIPODOCUMENTO", GetType(Integer))
        Linhas.Columns.Add("DS_TIPODOCUMENTO", GetType(String))
        Linhas.Rows.Add(4, "VENDA")
        Using Pesquisa As New frm_PesqTipo_Documentos
            Pesquisa.CreateControl()
            Dim Grade = Tela_Teste.Achar(Of DataGridView)(Pesquisa, "dgv_Pesquisa")
            Grade.DataSource = Linhas
            Tela_Teste.Achar(Of ToolStrip)(Pesquisa, "bar_Menu").Items("btn_Selecionar").PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub Pesquisa_de_tipos_de_documento_devolve_o_codigo_que_o_relatorio_geral_de_compras_le_em_codigos_pesquisados()
        Dim Mensagens = No_Esquema("SELECT 1",
            Sub()
                ' btnTipoDocumento_Click: frm_Nome = Me.Name; afterwards txtTipoDocumento = codigos_Pesquisados.
                Variaveis.codigos_Pesquisados = ""
                Escolher_Tipo_Documento("frmRelatorioGeralCompras")
                Assert.True(Variaveis.SelecionouRegistroPesquisa)
                Assert.Equal("4", Variaveis.codigos_Pesquisados)
            End Sub)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Pesquisa_de_tipos_de_documento_devolve_o_tipo_a_importacao_de_nfce()
        Dim Devolvido As String = ""
        Dim Mensagens = No_Esquema("SELECT 1",
            Sub()
                Using Tela As New frm_Importar_NFCe
                    Tela.Show()
                    ' btn_TipoDoc_Click: frm_Nome = Me.Name.
                    Escolher_Tipo_Documento(Tela.Name)
                    Devolvido = Tela_Teste.Achar(Of TextBox)(Tela, "txt_TipoDoc").Text & " " & Tela_Teste.Achar(Of Label)(Tela, "lbl_TipoDoc").Text
                End Using
            End Sub)
        ' The screen's own Load meets a schema without its tables; the search itself reports nothing.
        Assert.DoesNotContain(Mensagens, Function(m) m.Contains("_Pesq"))
        Assert.Equal("4 VENDA", Devolvido)
    End Sub

    ''' <summary>The program's default instance of a screen (My.Forms), which the screens name by their class.</summary>
    Private Shared Function Padrao(Nome As String) As Form
        Dim Forms = Tela_Teste.Formularios()
        Return CType(Forms.GetType().GetProperty(Nome).GetValue(Forms), Form)
    End Function

    ''' <summary>The main window (Tela_Teste.Principal_Sem_Login's) shown: the parent of the screens that open the searches.</summary>
    Private Shared Function Principal_Mostrada() As frm_Principal
        Dim Principal = CType(Padrao("frm_Principal"), frm_Principal)
        Principal.Show()
        Return Principal
    End Function

    <Fact>
    Public Sub Pesquisa_de_entidades_devolve_o_fornecedor_digitado_pelo_nome_ao_titulo_a_pagar()
        Dim Devolvido As String = ""
        No_Esquema(
            "CREATE TABLE TBL_FORMULARIOS (CD_FORMULARIO INT, DS_NOMEFORM VARCHAR(60)); " &
            "CREATE TABLE TBL_USUARIOS_PERMISSOES (CD_CODUSUARIO INT, CD_FORMULARIO INT, DS_CAMPO_ORDENAR VARCHAR(60), X_OCULTA_PESQUISA BOOLEAN, X_METODO INT, CD_CAMPO INT)",
            Sub()
                Dim Titulo = Padrao("frm_Financeiro_Titulos_APagar")
                Titulo.Show()
                ' The search the field's Validating opens has searched the name typed there; the user picks its row.
                ' Its own query (GETDATE) fails on this database, and the error report leaves frm_Nome at the search's
                ' name: it goes back to the caller's, as the Validating set it.
                Tela_Teste.Conduzido = Padrao("frm_PesqEntidades")
                AddHandler Tela_Teste.Conduzido.Shown, Sub(Pesquisa, e)
                                                           Variaveis.frm_Nome = Titulo.Name
                                                           Escolher_Na_Grade(CType(Pesquisa, Form), "CD_ENTIDADE", "DS_ENTIDADE", 5, "FORNECEDOR CINCO")
                                                       End Sub
                Dim Fornecedor = Tela_Teste.Achar(Of TextBox)(Titulo, "txt_Fornecedor")
                Variaveis.txt_DescCampo = ""
                Fornecedor.Text = "CINCO"
                Tela_Teste.Levantar(Fornecedor, "OnValidating", New CancelEventArgs)
                Tela_Teste.Conduzido = Nothing
                Devolvido = Fornecedor.Text & " " & Tela_Teste.Achar(Of Label)(Titulo, "lbl_Fornecedor").Text
                Titulo.Close()
            End Sub)
        Assert.Equal("5 FORNECEDOR CINCO", Devolvido)
    End Sub

    <Fact>
    Public Sub Pesquisa_de_enderecos_de_entrega_da_nota_de_entrada_lista_os_do_fornecedor_e_devolve_o_escolhido()
        Dim Escolhido As Long = -1
        Dim Mensagens = No_Esquema(
            "CREATE TABLE TBL_ENTIDADES (CD_ENTIDADE INT, DS_ENTIDADE VARCHAR(40)); " &
            "INSERT INTO TBL_ENTIDADES VALUES (5, 'ARMAZEM CINCO'); " &
            "CREATE TABLE SEL_ENTIDADES_ENDERECO_ENTREGA (CD_ENTIDADE INT, CD_ITEM INT, DS_ENDERECO_ENTREGA VARCHAR(40), NR_NUMERO_ENTREGA VARCHAR(10), " &
            "DS_COMPLEMENTO_ENTREGA VARCHAR(40), DS_BAIRRO_ENTREGA VARCHAR(40), DS_CIDADE_ENTREGA VARCHAR(40), DS_UF_ENTREGA VARCHAR(2), NR_CEP_ENTREGA VARCHAR(9)); " &
            "INSERT INTO SEL_ENTIDADES_ENDERECO_ENTREGA (CD_ENTIDADE, CD_ITEM, DS_ENDERECO_ENTREGA) VALUES (5, 3, 'RUA A'), (6, 9, 'RUA B')",
            Sub()
                Using Principal = Principal_Mostrada()
                    Dim Nota As New frm_NotaFiscal_Entrada With {.MdiParent = Principal}
                    Nota.Show()
                    Tela_Teste.Achar(Of TextBox)(Nota, "txt_Fornecedor").Text = "5"
                    ' ObterCodigoEnderecoArmazenagem sets frm_Chamou = Name, which Centra_Pesquisa clears;
                    ' frm_Nome is left from an earlier search.
                    Variaveis.frm_Nome = "frm_Outra_Tela"
                    Variaveis.frm_Chamou = ""
                    Using Pesquisa As New frm_PesqEntidades_Endereco_Entrega
                        Pesquisa.Show()
                        Tela_Teste.Levantar(Pesquisa, "OnKeyDown", New KeyEventArgs(Keys.Return))
                    End Using
                    ' Then it takes CInt(Codigo_Pesquisado) as the storage address.
                    Escolhido = Variaveis.Codigo_Pesquisado
                End Using
            End Sub)
        Assert.DoesNotContain(Mensagens, Function(m) m.Contains("_Pesq"))
        Assert.Equal(3, Escolhido)
    End Sub

    <Fact>
    Public Sub Pesquisa_de_produtos_para_troca_devolve_o_produto_a_troca_de_item()
        Dim Devolvido As String = ""
        Dim Mensagens = No_Esquema("SELECT 1",
            Sub()
                Using Principal = Principal_Mostrada()
                    Dim Troca As New frm_Pedidos_Troca_Item With {.MdiParent = Principal}
                    Troca.Show()
                    ' btn_Produto_Click with swap products listed: frm_Nome = "ObterProdutoTroca"; afterwards it reads txt_Produto.
                    Escolher_Produto("ObterProdutoTroca")
                    Devolvido = Tela_Teste.Achar(Of TextBox)(Troca, "txt_Produto").Text & " " & Tela_Teste.Achar(Of Label)(Troca, "lbl_Produto").Text
                End Using
            End Sub)
        Assert.DoesNotContain(Mensagens, Function(m) m.Contains("_Pesq"))
        Assert.Equal("7 PARAFUSO", Devolvido)
    End Sub

End Class
