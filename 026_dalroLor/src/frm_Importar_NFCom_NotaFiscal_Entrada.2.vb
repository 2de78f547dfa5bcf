' Handles the events of a Windows Forms screen that imports fiscal note data into purchase
' records: toolbar buttons, lookup buttons and the entry fields for codes such as stock nature,
' wallet, payment form, item type, sub-group and purchase order. On load it runs a fixed setup
' sequence, then leaves the work to helpers such as ExecutarPesquisaPrincipal and
' ImportarNotaCompras. Lookups share state through the global Variaveis module: a handler writes a
' key into Variaveis.frm_Nome before opening a lookup form, and results come back through the text
' boxes or Variaveis.Codigo_Pesquisado. Each code field follows the same focus, key filter,
' shortcut and validation pattern.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Entities

Partial Public Class frm_Importar_NFCom_NotaFiscal_Entrada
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

#Region "Eventos do Formulário"

    ''' <summary>
    ''' Runs after the form has closed by any route, the Sair button or the window frame, and hands
    ''' the form to Procedures.Libera_Form.
    ''' </summary>
    Private Sub frm_Importar_NFCom_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Procedures.Libera_Form(Me)

    End Sub

    ''' <summary>
    ''' Form-level shortcut handling: the key code and the Shift state are forwarded to
    ''' ExecutarAcaoTeclaAtalho, which decides the action.
    ''' </summary>
    Private Sub frm_Importar_NFCom_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)

    End Sub

    ''' <summary>
    ''' Form-level KeyPress goes to Procedures.Enter_Tab with the event args, so that helper can act
    ''' on or change the key before controls see it.
    ''' </summary>
    Private Sub frm_Importar_NFCom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Procedures.Enter_Tab(Me, e)

    End Sub

    ''' <summary>
    ''' Setup order matters: menu tips and saved form settings come first, then button images and
    ''' grid layout, then the screen and temporary tables are cleared, and only then does
    ''' CarregarDados load data into the prepared, empty form.
    ''' </summary>
    Private Sub frm_Importar_NFCom_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Procedures.Dicas_BarraMenu(Me, bar_Menu)

        Procedures.Carrega_Configuracoes_Formulario(Me)

        CarregarImagemBotoes()

        ConfigurarGrids()

        LimparTela()

        LimparTabelasTemporarias()

        CarregarDados()

    End Sub

#End Region

    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click

        ExecutarPesquisaPrincipal()

    End Sub

    ''' <summary>
    ''' AtualizarGridNFCom runs unconditionally once ImportarNotaCompras returns, so the grid is
    ''' refreshed even when the import changed nothing.
    ''' </summary>
    Private Sub btn_Importar_Click(sender As Object, e As EventArgs) Handles btn_Importar.Click

        ImportarNotaCompras()
        AtualizarGridNFCom()

    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click

        Try

            ' Help is opened by simulating the configured help key: Busca_Descricao_Tecla turns
            ' Variaveis.Cd_Ajuda into a key name, the braces make it a SendKeys key token, and the
            ' keystroke is delivered as if pressed. Any failure is reported with this handler's
            ' name appended.
            Call SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click

        ' The table name passed to Informacao_Tabelas is TMP_NFE_IMPORTAR_ITENS, the items table,
        ' with an empty second argument.
        Procedures.Informacao_Tabelas(Me, "TMP_NFE_IMPORTAR_ITENS", "")

    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Close()

    End Sub

    Private Sub btn_Arquivo_XML_Click(sender As Object, e As EventArgs) Handles btn_Arquivo_XML.Click

        AbrirArquivoXml()

    End Sub

    Private Sub btn_Diretorio_XML_Click(sender As Object, e As EventArgs) Handles btn_Diretorio_XML.Click

        AbrirDiretorioXml()

    End Sub

#Region "Botões de Pesquisas"

    ''' <summary>
    ''' Every lookup button follows one pattern: write this form's name, sometimes with a suffix,
    ''' into Variaveis.frm_Nome, then call Centra_Pesquisa with a lookup form and a key string. The
    ''' suffix is the only thing that tells apart callers sharing one lookup form, e.g.
    ''' frm_PesqPadrao for wallet, payment form, tax grid, history and message, or frm_PesqCME for
    ''' CME, CME_FUF and CME_DUF, so keep suffixes unique when adding a caller.
    ''' </summary>
    Private Sub btn_CME_Click(sender As Object, e As EventArgs) Handles btn_CME.Click

        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqCME, "frm_CME", False, False)

        ' Validation runs right after the lookup returns, so a code filled in by the lookup is
        ' checked without waiting for the field to lose focus.
        ValidarCampoCME()

    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click

        Variaveis.frm_Nome = Me.Name & "_Carteira"
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Carteira", False, False)

    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click

        Variaveis.frm_Nome = Me.Name & "_FrPagto"
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

    End Sub

    Private Sub btn_Tipo_Item_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Item.Click

        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)

    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click

        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

    End Sub

    Private Sub btn_Ordem_Compra_Click(sender As Object, e As EventArgs) Handles btn_Ordem_Compra.Click

        ' Users allowed to import several orders get the "_Multi" key, which tells the lookup
        ' apart from the single-order case; the text box may then come back holding several codes.
        Variaveis.frm_Nome = If(_usuarioPodeImportarMultiplasOrdens, Me.Name & "_Multi", Me.Name)
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)

        ' Example: text "12;15;" yields the list {12, 15}. Text without a semicolon leaves
        ' _listaCodigosOrdensCompra untouched here, so it keeps any earlier contents.
        If txt_Ordem_Compra.Text.Contains(";") Then

            ' Every segment between semicolons must convert with CInt; empty segments are left
            ' out. A non-numeric segment throws, and this handler has no Try.
            _listaCodigosOrdensCompra = txt_Ordem_Compra.Text.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(x) CInt(x)).ToList()

        End If

        ' The Validating handler is called directly with a fresh CancelEventArgs whose Cancel
        ' result is never read; it only serves to run ValidarCampoOrdemCompra after the lookup.
        txt_Ordem_Compra_Validating(Me, New CancelEventArgs)

    End Sub

    ''' <summary>
    ''' The outside-state and inside-state nature buttons open the same frm_PesqCME lookup with the
    ''' same "frm_CME" key; only the _CME_FUF and _CME_DUF suffixes tell them apart.
    ''' </summary>
    Private Sub btn_CME_FUF_Click(sender As Object, e As EventArgs) Handles btn_CME_FUF.Click

        Variaveis.frm_Nome = Me.Name & "_CME_FUF"
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqCME, "frm_CME", False, False)

    End Sub

    Private Sub btn_CME_DUF_Click(sender As Object, e As EventArgs) Handles btn_CME_DUF.Click

        Variaveis.frm_Nome = Me.Name & "_CME_DUF"
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqCME, "frm_CME", False, False)

    End Sub

    Private Sub btn_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Grade_Tributaria.Click

        Variaveis.frm_Nome = Me.Name & "_Grade_Tributaria"
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Grade_Tributaria", False, False)

    End Sub

    Private Sub btn_Conta_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil.Click

        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqContabil_Plano_Contas, "", False, False)

    End Sub

    Private Sub btn_Historico_Click(sender As Object, e As EventArgs) Handles btn_Historico.Click

        Variaveis.frm_Nome = Me.Name & "_Historicos"
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Contabil_Historicos", False, False)

    End Sub

    Private Sub btn_Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes.Click

        VincularProdutosSemelhantes()

    End Sub

    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click

        Variaveis.frm_Nome = Me.Name & "_Mensagem"
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqPadrao, "frm_Mensagem", False, False)

    End Sub

    ''' <summary>
    ''' Unlike the other buttons, this lookup is built locally: a ParametrosPesquisa with two grid
    ''' columns and its own SQL, shown modally through frmPesquisaPadraoPraticagem. The choice comes
    ''' back in Variaveis.Codigo_Pesquisado, which is reset to 0 first so a code left by an earlier
    ''' lookup is not mistaken for a selection.
    ''' </summary>
    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click

        Try

            Variaveis.frm_Nome = Me.Name
            Variaveis.Codigo_Pesquisado = 0

            Dim parametrosPesquisa = New ParametrosPesquisa()

            parametrosPesquisa.tituloFormulario = "Pesquisa Tabela Contábil"
            parametrosPesquisa.AdicionarColunaGrid("Código Tabela Contábil", "CD_TABELA_CONTABIL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Descrição Tabela Contábil", "DS_TABELA_CONTABIL", False, 1300, True, True, DataGridViewContentAlignment.NotSet)

            parametrosPesquisa.tabelaPesquisa = "TBL_CONTABIL_TABELA_CONTABIL"
            ' Rows of the current company and rows with no company (CD_EMPRESA IS NULL) are both
            ' offered; the company code is interpolated straight into the SQL text.
            parametrosPesquisa.sqlPesquisa = $"SELECT CD_TABELA_CONTABIL,DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa} OR CD_EMPRESA IS  NULL"

            Dim frmPesquisaPadrao As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)

            frmPesquisaPadrao.ShowDialog()

            ' Only a positive code counts as a selection; 0, the value set before the dialog,
            ' means nothing was chosen and the field stays as it was. Otherwise the code is
            ' written and lblTabelaContabil is filled from the description column.
            If Variaveis.Codigo_Pesquisado > 0 Then

                Me.txtTabelaContabil.Text = CStr(Variaveis.Codigo_Pesquisado)

                FuncoesPraticagem.BuscaNomePesquisaSecundaria(Me.txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", Me.lblTabelaContabil, Me.txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)

            End If

        Catch ex As Exception

            ' This catch passes an empty form name to Trata_Erros, while the other handlers here
            ' pass Me.Name.
            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

    Private Sub btn_Importar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Importar_Produtos.Click

        ImportarProdutos()

    End Sub

    Private Sub btnContaGerencial_Click(sender As Object, e As EventArgs) Handles btnContaGerencial.Click

        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)

    End Sub

    Private Sub btnCentroCusto_Click(sender As Object, e As EventArgs) Handles btnCentroCusto.Click

        Variaveis.frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(My.Forms.frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)

    End Sub

#End Region

#Region "Campos do Formulário"

#Region "Campo Natureza de Estoque - CME"

    ''' <summary>
    ''' Each code field region repeats one pattern: GotFocus shows a hint through ComFocus,
    ''' LostFocus calls SemFocus, KeyPress filters the typed character, KeyDown on the configured
    ''' lookup key opens the matching lookup, and Validating checks the code. The last ComFocus
    ''' argument is 0 for the nature and item type fields and 1 for the others.
    ''' </summary>
    Private Sub txt_CME_GotFocus(sender As Object, e As EventArgs) Handles txt_CME.GotFocus

        Procedures.ComFocus(Me, txt_CME, "Código da Natureza do Estoque.", 0)

    End Sub

    Private Sub txt_CME_LostFocus(sender As Object, e As EventArgs) Handles txt_CME.LostFocus

        Procedures.SemFocus(Me, txt_CME, 1)

    End Sub

    Private Sub txt_CME_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME.KeyPress

        ' The character code is passed through Funcoes.Numeros and converted back to a char, so
        ' whatever Numeros returns replaces the typed key before the text box sees it.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_CME_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME.KeyDown

        ' Variaveis.Cd_Campo_Pesq is the configured lookup key; the handler reuses the button
        ' click and passes its KeyEventArgs as the EventArgs.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_CME_Click(sender, e)
        End If

    End Sub

    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating

        ValidarCampoCME()

    End Sub

#End Region

#Region "Campo Carteira"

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
            btn_Carteira_Click(sender, e)
        End If

    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating

        ' Wallet and payment-form validators receive the CancelEventArgs, so they can keep focus
        ' on an invalid code; the CME and purchase order validators get no args and cannot cancel.
        ValidarCampoCarteira(e)

    End Sub

#End Region

#Region "Campo Forma de Pagamento"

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
            btn_FrPagto_Click(sender, e)
        End If

    End Sub

    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating

        ValidarCampoFormaPagamento(e)

    End Sub

#End Region

#Region "Campo Tipo de Item"

    Private Sub txt_Tipo_Item_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.GotFocus

        Procedures.ComFocus(Me, txt_Tipo_Item, "Código do Tipo de Item.", 0)

    End Sub

    Private Sub txt_Tipo_Item_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Item.LostFocus

        Procedures.SemFocus(Me, txt_Tipo_Item, 1)

    End Sub

    Private Sub txt_Tipo_Item_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Item.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_Tipo_Item_Click(sender, e)
        End If

    End Sub

    Private Sub txt_Tipo_Item_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Item.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Tipo_Item_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Item.Validating

        Try

            ' When the text equals Variaveis.txt_DescCampo, validation is skipped and no lookup is
            ' made.
            If txt_Tipo_Item.Text = Variaveis.txt_DescCampo Then Exit Sub

            AtualizarStatusProcessamento("Aguarde... Pesquisando Tipo de Item.")

            ' BuscaNomePesquisaSecundaria gets the typed code, the table, the label that shows the
            ' description, the text box, the description and key columns, an extra filter (empty
            ' here) and two flags; item type passes True, True while sub-group passes True, False.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_Tipo_Item.Text, "TBL_MATERIAIS_TIPO_ITEM", lbl_Tipo_Item, txt_Tipo_Item, "DS_TIPOITEM", "CD_TIPOITEM", "", True, True)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                    "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Campo Sub Grupo"

    Private Sub txt_SubGrupo_GotFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.GotFocus

        Procedures.ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)

    End Sub

    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus

        Procedures.SemFocus(Me, txt_SubGrupo, 1)

    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_SubGrupo_Click(sender, e)
        End If

    End Sub

    Private Sub txt_SubGrupo_Validating(sender As Object, e As CancelEventArgs) Handles txt_SubGrupo.Validating

        Try

            If txt_SubGrupo.Text = Variaveis.txt_DescCampo Then Exit Sub

            AtualizarStatusProcessamento("Aguarde... Pesquisando Sub-Grupo.")

            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_SubGrupo.Text, "TBL_MATERIAIS_SUBGRUPO", lbl_SubGrupo, txt_SubGrupo, "DS_SUBGRUPO", "CD_SUBGRUPO", "", True, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Campo Ordem de Compra"

    Private Sub txt_Ordem_Compra_GotFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Compra.GotFocus

        Procedures.ComFocus(Me, txt_Ordem_Compra, "Código da Ordem de Compra.", 1)

    End Sub

    Private Sub txt_Ordem_Compra_LostFocus(sender As Object, e As EventArgs) Handles txt_Ordem_Compra.LostFocus

        Procedures.SemFocus(Me, txt_Ordem_Compra, 1)

    End Sub

    Private Sub txt_Ordem_Compra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Ordem_Compra.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Ordem_Compra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Ordem_Compra.KeyDown

        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btn_Ordem_Compra_Click(sender, e)
        End If

    End Sub

    Private Sub txt_Ordem_Compra_Validating(sender As Object, e As CancelEventArgs) Handles txt_Ordem_Compra.Validating

        ValidarCampoOrdemCompra()

    End Sub

#End Region

#Region "Campo CME Fora UF"

    Private Sub txt_CME_FUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.GotFocus

        Procedures.ComFocus(Me, txt_CME_FUF, "Código da Natureza Fora da UF.", 0)

    End Sub

    Private Sub txt_CME_FUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_FUF.LostFocus

        Procedures.SemFocus(Me, txt_CME_FUF, 1)

    End Sub

    Private Sub txt_CME_FUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_FUF.KeyDown

        ' Only this KeyDown handler wraps the lookup call in Try, so an error from the lookup is
        ' reported instead of escaping the event.
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_CME_FUF_Click(sender, e)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_CME_FUF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CME_FUF.KeyPress

        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_CME_FUF_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME_FUF.Validating

        Try

            If txt_CME_FUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            AtualizarStatusProcessamento("Aguarde... Pesquisando Natureza Fora UF.")

            ' This lookup adds the filter CD_TRANSACAO = 2 AND X_FATURAMENTO = 1 on TBL_CME and
            ' passes False for both flags, so codes outside that filter are not taken by this
            ' field.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_CME_FUF.Text, "TBL_CME", lbl_CME_FUF, txt_CME_FUF, "DS_CME", "CD_CME", "CD_TRANSACAO = 2 AND X_FATURAMENTO = 1", False, False)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & _
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Campo CME Dentro UF"

    Private Sub txt_CME_DUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.GotFocus

        ' Inside-state nature field uses the same hint and focus pattern as the outside-state
        ' field, with 0 as the last ComFocus argument.
        Procedures.ComFocus(Me, txt_CME_DUF, "Código da Natureza Dentro da UF.", 0)

    End Sub

    Private Sub txt_CME_DUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_DUF.LostFocus

        Procedures.SemFocus(Me, txt_CME_DUF, 1)

    End Sub

#End Region

#End Region

End Class
