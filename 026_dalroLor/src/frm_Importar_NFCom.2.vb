' Wires the NFCom import form's controls to their actions. The toolbar buttons run search, import,
' help, table info and exit. Lookup buttons set the global Variaveis.frm_Nome and then open a
' search form through Procedures.Centra_Pesquisa, and the text boxes filter keystrokes, open the
' same lookups on the search key and validate their contents. Load runs a fixed sequence that
' prepares the tips, settings, images, grids, fields, temporary tables and initial data. The
' table-contábil lookup builds its own search dialog and reads the pick back from
' Variaveis.Codigo_Pesquisado.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.IntegracaoTalroLix.ComunicacaoBigBag

Partial Public Class frm_Importar_NFCom
    Inherits System.Windows.Forms.Form

    ' Tool bar images, as in the NFS-e import screen (indexes of frm_Principal.img_Menus).
    Private Sub CarregarImagemBotoes()
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Executar.Image = frm_Principal.img_Menus.Images(3)
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btn_Importar.Image = frm_Principal.img_Menus.Images(20)
    End Sub

    Private Sub frm_Importar_NFCom_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs on every close, including the one started by btn_Sair, so the shared release in
        ' Procedures.Libera_Form is reached however the form ends.
        Procedures.Libera_Form(Me)
    End Sub
    Private Sub frm_Importar_NFCom_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The Shift state is passed along with the key so a shortcut can act differently when
        ' Shift is held.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub
    Private Sub frm_Importar_NFCom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub
    ''' <summary>
    ''' The order is fixed: settings and images come first, grids are laid out before the fields are
    ''' cleared, and the temporary import tables are emptied before CarregarDados fills the filters
    ''' and the main grid.
    ''' </summary>
    Private Sub frm_Importar_NFCom_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Carrrega as dicas para esta janela
        Procedures.Dicas_BarraMenu(Me, bar_Menu)

        ' Carrega as configurações do Formulário
        Procedures.Carrega_Configuracoes_Formulario(Me)

        ' Carrega as imagens padrão dos botões
        CarregarImagemBotoes()

        ' Configura o layout dos grids
        ConfigurarGrids()

        ' Limpa os campos do formulário
        LimparTela()

        ' Limpa as tabelas auxiliares de impotação de NFCom
        LimparTabelasTemporarias()

        ' Carrega os dados iniciais dos filtros e do grid principal
        CarregarDados()
    End Sub

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        ExecutarPesquisaPrincipal()
    End Sub
    Private Sub btn_Importar_Click(sender As Object, e As EventArgs) Handles btn_Importar.Click
        ' The NFCom grid is reloaded right after the import so it shows the result of the import
        ' just made.
        ImportarNota()
        AtualizarGridNFCom()
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The key name returned for Variaveis.Cd_Ajuda is wrapped in braces, the SendKeys
            ' syntax for named keys. If the lookup gave F1, the string sent would be {F1}, and the
            ' form receives it like a real keystroke.
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) + "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Procedures.Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR_ITENS", "")
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btn_Arquivo_XML_Click(sender As Object, e As EventArgs) Handles btn_Arquivo_XML.Click
        AbrirArquivoXml()
    End Sub
    Private Sub btn_Diretorio_XML_Click(sender As Object, e As EventArgs) Handles btn_Diretorio_XML.Click
        AbrirDiretorioXml()
    End Sub
    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click
        ' Variaveis.frm_Nome is a single shared global, so it must be set immediately before each
        ' lookup; every button here overwrites whatever the previous lookup left in it.
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)

        ' Runs after the lookup call returns, so a code chosen in the search gets the same check
        ' as one typed and validated on leaving the box.
        ValidarCampoCME()
    End Sub
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Variaveis.frm_Nome = Me.Name & "_Carteira"
        Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
    End Sub
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Variaveis.frm_Nome = Me.Name & "_FrPagto"
        Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
    End Sub
    Private Sub btn_Tipo_Item_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Item.Click
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)
    End Sub
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
    End Sub
    Private Sub btn_Ordem_Compra_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Compra.Click

        ' The "_Multi" suffix is added only when _usuarioPodeImportarMultiplasOrdens is set;
        ' otherwise the plain form name is used, as for most lookups here.
        Variaveis.frm_Nome = If(_usuarioPodeImportarMultiplasOrdens, Me.Name & "_Multi", Me.Name)
        Procedures.Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)

        ' The list is rebuilt only when the text holds a ';'. A single code leaves
        ' _listaCodigosOrdensCompra as it was before, and a non-numeric segment makes the CType
        ' conversion throw.
        If txt_Ordem_Compra.Text.Contains(";") Then
            ' Every segment must convert to an integer: "12;15" gives [12, 15]. Empty segments,
            ' as from a trailing ';', are left out.
            _listaCodigosOrdensCompra = txt_Ordem_Compra.Text.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CType(x, Integer)).ToList
        End If

        ' The Validating handler is called directly with fresh arguments. Any Cancel it sets is
        ' not read here, so focus does not stay in the box because of it.
        txt_Ordem_Compra_Validating(Me, New CancelEventArgs())

    End Sub
    Private Sub btn_CME_FUF_Click(sender As Object, e As EventArgs) Handles btn_CME_FUF.Click
        ' Three buttons open frm_PesqCME. This one and btn_CME_DUF differ only by the suffix on
        ' frm_Nome, while btn_CME uses the bare form name.
        Variaveis.frm_Nome = Me.Name & "_CME_FUF"
        Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub
    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click
        Variaveis.frm_Nome = Me.Name & "_CME_DUF"
        Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub
    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Grade_Tributaria.Click
        Variaveis.frm_Nome = Me.Name & "_Grade_Tributaria"
        Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Grade_Tributaria", False, False)
    End Sub
    Private Sub btn_Conta_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil.Click
        Variaveis.frm_Nome = Me.Name
        ' This call passes an empty string as the second argument, where the other lookups pass a
        ' form name.
        Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
    End Sub
    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click
        Variaveis.frm_Nome = Me.Name & "_Historicos"
        Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
    End Sub
    Private Sub btn_Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes.Click
        VincularProdutosSemelhantes()
    End Sub
    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Variaveis.frm_Nome = Me.Name & "_Mensagem"
        Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
    End Sub
    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click

        Try
            Variaveis.frm_Nome = Me.Name

            ' Reset to 0 so a code left over from an earlier search is not taken as a pick; after
            ' the dialog closes, a value above 0 means a row was chosen.
            Variaveis.Codigo_Pesquisado = 0

            Dim param As New ParametrosPesquisa

            param.tituloFormulario = "Pesquisa Tabela Contábil"

            ' Column widths are 160 for the code and 1300 for the description.
            param.AdicionarColunaGrid("Código Tabela Contábil", "CD_TABELA_CONTABIL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            param.AdicionarColunaGrid("Descrição Tabela Contábil", "DS_TABELA_CONTABIL", False, 1300, True, True, DataGridViewContentAlignment.NotSet)

            param.tabelaPesquisa = "TBL_CONTABIL_TABELA_CONTABIL"
            ' The query returns tables of the current company plus those with no company, the
            ' latter being offered to every company.
            param.sqlPesquisa = $"SELECT CD_TABELA_CONTABIL,DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} OR CD_EMPRESA IS  NULL"

            Dim _Pesquisa As New frmPesquisaPadraoPraticagem(param, 0)
            _Pesquisa.ShowDialog()

            ' If the user picked code 5, the box gets "5" and BuscaNomePesquisaSecundaria then
            ' looks up DS_TABELA_CONTABIL for that code to fill lblTabelaContabil.
            If Variaveis.Codigo_Pesquisado > 0 Then
                txtTabelaContabil.Text = CStr(Variaveis.Codigo_Pesquisado)
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
            End If
        Catch Ex As Exception
            ' This handler passes an empty form name, where btn_Ajuda passes Me.Name.
            Procedures.Trata_Erros(Ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Private Sub btn_Importar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Importar_Produtos.Click
        ImportarProdutos()
    End Sub
    Private Sub btnContaGerencial_Click(sender As Object, e As EventArgs) Handles btnContaGerencial.Click
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
    End Sub
    Private Sub btnCentroCusto_Click(sender As Object, e As EventArgs) Handles btnCentroCusto.Click
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
    End Sub
    Private Sub btn_TipoDoc_Click(sender As Object, e As EventArgs) Handles btn_TipoDoc.Click
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
    End Sub
    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click
        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)
    End Sub

    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus
        Procedures.ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)
    End Sub
    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus
        Procedures.SemFocus(Me, txt_CME, 1)
    End Sub
    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress
        ' The typed character's code goes through Funcoes.Numeros, and the code returned replaces
        ' the keystroke. The carteira, payment and item-type boxes use the same filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown
        ' Pressing the configured search key in the box opens the same lookup as the button beside
        ' it.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_CME_Click(sender, e)
        End If
    End Sub
    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating
        ' CME validation gets no event arguments, unlike carteira and payment form, which receive
        ' e and so are the only ones given the means to cancel leaving the box.
        ValidarCampoCME()
    End Sub

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_Carteira_Click(sender, e)
        End If
    End Sub
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        ' The CancelEventArgs is passed on, so ValidarCampoCarteira can set Cancel and keep focus
        ' in the box.
        ValidarCampoCarteira(e)
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_FrPagto_Click(sender, e)
        End If
    End Sub
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        ' Same pattern as the carteira box: the event arguments go to the validator so it can keep
        ' focus on a bad code.
        ValidarCampoFormaPagamento(e)
    End Sub

    Private Sub txt_Tipo_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.GotFocus
        ' The last argument is 0 here and for the CME box, but 1 for carteira and payment form.
        Procedures.ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)
    End Sub
    Private Sub txt_Tipo_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.LostFocus
        Procedures.SemFocus(Me, txt_Tipo_Item, 1)
    End Sub
    Private Sub txt_Tipo_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Item.KeyDown
        ' The item-type box has no Validating handler in this part, so a typed code is checked
        ' only by whatever the lookup or later steps do.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_Tipo_Item_Click(sender, e)
        End If
    End Sub
    Private Sub txt_Tipo_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
