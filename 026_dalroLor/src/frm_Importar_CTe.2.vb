' Loads CT-e documents into a header grid with a linked detail grid, and prepares the form's
' services, settings and controls when it opens. Load builds the services from one IoC-resolved
' context. It then reads the user, branch, system and purchase settings into shared fields before
' Carrega_Configuracoes_Filial and Carrega_Configuracoes_Empresa apply them, so those two calls
' depend on that order. Carrega_Grid binds Nota to the header grid and loads the detail rows for
' the current header row; SelectionChanged reloads them whenever the selection moves. The info and
' exit buttons send their shortcut key, so their work runs in the KeyDown handler.
Imports ADODB
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

#Region " == OPERAÇÕES INICIAIS == "
    Private Sub InstanciarPropriedades()
        ' The context is resolved first because the same instance is passed to the purchase
        ' configuration service, the integration service and the system default lookup below.
        _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()

        ' Unlike the services below, the material repository is built on
        ' RepositorioBaseEmpresarial.ObterInstancia rather than on the IoC context.
        _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        ' The codes are passed in the order user, branch, company here, but branch, company, user
        ' to the integration service on the next line, so check the order when editing either
        ' call.
        _compraConfiguracaoServico = New CompraConfiguracaoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)
        _integracaoZenServico = New Mivorio.Empresarial.Negocios.Integracoes.Zen.IntegracaoZenServico(_contextoIoc, Codigo_Filial, Codigo_Empresa, Codigo_Usuario)

        ' The system default configuration is read once, when the form opens, and kept for the
        ' life of the form.
        _configuracoesPadraoSistema = (New Mivorio.Empresarial.Repositorio.Padroes.BuscarConfiguracaoPadraoSistemaServico(_contextoIoc)).BuscarConfiguracaoPadraoSistema()
    End Sub

    Private Sub Carrega_Imagens()
        Try
            ' Icons are taken by fixed index from the main form's shared image list, so reordering
            ' that list changes these buttons. An index out of range jumps to the Catch, and the
            ' buttons after it get no image.
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Executar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Importar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region


#Region " == METODOS == "

    ''' <summary>
    ''' Binds Nota through Bs_Pesquisa, enables importing only when rows exist, then selects the
    ''' first header row and loads its detail rows.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            '====================================
            'ATUALIZAR A BARRA DE PROGRAMA
            '====================================
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            Bs_Pesquisa.DataSource = Nota
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            '====================================
            'MSG NENHUM REGISTRO LOCALIZADO
            '====================================
            If dgv_Pesquisa.RowCount = 0 Then
                ' Chr(13) breaks the message onto a second line.
                MsgBox(String.Format("Nenhum Registro Localizado.{0}Verifique seus Critérios de Pesquisa.", Chr(13)), MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            ' The import button is set on every search, so a search that returns no rows disables
            ' it again even if an earlier search enabled it.
            If dgv_Pesquisa.RowCount > 0 Then
                btn_Importar.Enabled = True
            Else
                btn_Importar.Enabled = False
            End If

            Loading_Fim(False)

            ' Moving to the first record makes sure dgv_Pesquisa.CurrentRow points at a real row
            ' before Carrega_Grid_Itens reads its key.
            Bs_Pesquisa.MoveFirst()

            ' SelectionChanged also calls Carrega_Grid_Itens, so binding a new source may load the
            ' detail grid more than once for a single search.
            Carrega_Grid_Itens()

            '====================================
            'ATUALIZAR A BARRA DE PROGRAMA
            '====================================
            dalroLor.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the detail grid with the entries of Documentos that belong to the header row currently
    ''' selected in dgv_Pesquisa.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            ' With no header rows, CurrentRow would be Nothing and the key lookup below would
            ' fail, so the method stops here.
            If Not dgv_Pesquisa.RowCount > 0 Then
                Exit Sub
            End If

            '====================================
            'ATUALIZAR A BARRA DE PROGRAMA
            '====================================
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            Loading_Inicia(False)

            ' The detail grid is rebound below from a query over Documentos, not from
            ' Ds_Pesquisa_Item.
            Ds_Pesquisa_Item.Clear()

            ' The match is by substring: an entry is kept when its nChave contains the selected
            ' row's NR_CHAVE_CTE value, not only when the two are equal. The LINQ query is
            ' deferred, so it is evaluated when the binding source enumerates it.
            Dim Produtos = From p In Documentos Where p.nChave.Contains(dgv_Pesquisa.CurrentRow.Cells("NR_CHAVE_CTE").Value)
                           Select p

            Bs_Pesquisa_Item.DataSource = Produtos
            dgv_Produtos.DataSource = Bs_Pesquisa_Item

            ' This message appears each time a selected header row has no matching entries,
            ' including on every selection change.
            If dgv_Produtos.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Produtos.Focus()
            End If

            Loading_Fim(False)

            Bs_Pesquisa_Item.MoveFirst()

            dalroLor.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each named column must exist in the designer-defined grids; a missing name throws, and the
    ''' alignments after it are skipped.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Pesquisa.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_FORNECEDOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("NR_CHAVE_CTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off auto-generation keeps later DataSource assignments from adding a column
            ' for every property of the bound objects, so only the designed columns show.
            dgv_Pesquisa.AutoGenerateColumns = False

            dgv_Produtos.Columns("NR_DOCUMENTO_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns("nTpDoc").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns("ndEmi").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos.Columns("nDocFisc").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos.AutoGenerateColumns = False

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " == ROTINAS == "

    ''' <summary>
    ''' Fills the default warehouse from the branch record, then shows or hides the cost panels
    ''' based on the cost regime read during Load.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            '====================================
            'ATUALIZAR A BARRA DE PROGRAMA
            '====================================
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."

            Application.DoEvents()

            Dim rc_Dados As New Recordset
            Dim sql As String = ""


            With rc_Dados
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Codes are formatted straight into the SQL text as numbers, without quotes.
                sql = String.Format("SELECT CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = {0} AND CD_EMPRESA = {1}", _
                                    Codigo_Filial, Codigo_Empresa)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc_Dados, sql)

                sql = String.Empty

                ' The warehouse fields are filled only when a branch row exists and its default
                ' warehouse code is numeric; otherwise they keep their current text.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        txt_Almoxarifado.Text = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                    End If
                End If

                .Close()
            End With

            rc_Dados = Nothing

            ' Regime 3 shows the cost center, managerial account and project panels; any other
            ' value hides all three. Load sets Numero_Regime_Apuracao_Custo before calling this
            ' method.
            If Numero_Regime_Apuracao_Custo = 3 Then
                pnl_CentrodeCusto.Visible = True
                pnl_ContaGerencial.Visible = True
                pnlObra.Visible = True
            Else
                pnl_CentrodeCusto.Visible = False
                pnl_ContaGerencial.Visible = False
                pnlObra.Visible = False
            End If

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the lot and warehouse inputs from the company flags and the user
    ''' permission, and picks the first entry-date option.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            '====================================
            'ATUALIZAR A BARRA DE PROGRAMA
            '====================================
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."

            Application.DoEvents()

            Dim rc_Dados As New Recordset

            With rc_Dados
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim sql As String = String.Format("SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Codigo_Empresa)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rc_Dados, sql)

                sql = String.Empty

                ' Lot controls are only ever disabled here, never enabled, so when lot control is
                ' on their state comes from the designer.
                If .Fields("X_USA_CONTROLE_LOTES").Value = False Then
                    lab_Lote.Enabled = False
                    txt_Lote.Enabled = False
                    lbl_Lote.Enabled = False
                    btn_Lote.Enabled = False
                End If

                ' The warehouse inputs are enabled only when both the company uses warehouse
                ' control and the user is allowed to choose one. For example, company True and
                ' user False gives disabled, and company False gives disabled whatever the user
                ' setting. X_Permitir_Usuario_Almoxarifado is loaded earlier in Load.
                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then

                    If X_Permitir_Usuario_Almoxarifado Then
                        txt_Almoxarifado.Enabled = True
                        lbl_Almoxarifado.Enabled = True
                        btn_Almoxarifado.Enabled = True
                        lab_Almoxarifado.Enabled = True
                    Else
                        txt_Almoxarifado.Enabled = False
                        lbl_Almoxarifado.Enabled = False
                        btn_Almoxarifado.Enabled = False
                        lab_Almoxarifado.Enabled = False
                    End If

                Else
                    txt_Almoxarifado.Enabled = False
                    lbl_Almoxarifado.Enabled = False
                    btn_Almoxarifado.Enabled = False
                    lab_Almoxarifado.Enabled = False
                End If

                .Close()
            End With

            rc_Dados = Nothing

            ' Index 0 needs the combo to have at least one item; an empty list throws and ends in
            ' the Catch.
            cmb_DataEntrada.SelectedIndex = 0

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_CTe_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' Libera_Form is given the form itself once it has closed.
            Libera_Form(Me)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_CTe_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each action key works only without Shift. The info key exits right away, so it never
            ' reaches the checks below. e.Handled is left False, so the key still goes on to other
            ' handlers.
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' The two temporary CT-e import tables are named here for the table information
                ' display.
                Informacao_Tabelas(Me, "TMP_CTE_IMPORTAR, TMP_CTE_IMPORTAR_ITENS", "")
                Exit Sub
            End If


            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' The search key starts the XML import rather than a grid search.
                Importar_XML()
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If


        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Importar_CTe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press is handed to Enter_Tab, so the form treats Enter in the same way
            ' throughout.
            Enter_Tab(Me, e)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            ' The braces make SendKeys treat the text as a named key rather than literal
            ' characters, so a click acts like pressing the configured shortcut.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The info click becomes the info key, which the KeyDown handler turns into the table
            ' information display.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' The exit click becomes the exit key, so the form is closed by the KeyDown handler
            ' rather than here.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Todos_Click(sender As System.Object, e As System.EventArgs) Handles btn_Todos.Click
        ' The placeholder new row is skipped, so only real CT-e rows get their Importar checkbox
        ' set.
        For Each row As DataGridViewRow In dgv_Pesquisa.Rows
            If Not row.IsNewRow Then
                row.Cells("Importar").Value = True
            End If
        Next
    End Sub

    Private Sub btn_Nenhum_Click(sender As System.Object, e As System.EventArgs) Handles btn_Nenhum.Click
        ' Clears the Importar checkbox on every real row, skipping the placeholder new row just as
        ' btn_Todos does.
        For Each row As DataGridViewRow In dgv_Pesquisa.Rows
            If Not row.IsNewRow Then
                row.Cells("Importar").Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' The order matters: services are built first, settings are read into shared fields next, and
    ''' only then are they applied to controls.
    ''' </summary>
    Private Sub frm_Importar_CTe_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim Caminho As String = ""
        Try
            Call InstanciarPropriedades()
            '===========================================
            'ALTERAR DICAS DOS MENUS DE ACORDO COM A TECLA
            '===========================================
            Call Dicas_BarraMenu(Me, bar_Menu)

            '===========================================
            'CARREGA AS IMAGENS NOS BOTOES

            Call Carrega_Imagens()
            '==========================================

            Call Carrega_Configuracoes_Formulario(Me)

            '====================================
            'ATUALIZAR A BARRA DE PROGRAMA
            '====================================
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Filial."
            Application.DoEvents()

            ' The branch CNPJ is looked up by company and branch code and stored in a shared field
            ' for later use.
            Nr_CNPJ_Filial = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                                Me.Name, _
                                                "NR_CPFCNPJ", _
                                                "SEL_EMPRESAS_FILIAIS_PESQUISA", _
                                                String.Format("CD_EMPRESA = {0} AND CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), _
                                                "", _
                                                "")

            '====================================
            'ATUALIZAR A BARRA DE PROGRAMA
            '====================================
            dalroLor.frm_Principal.st_Status.Text = "Aguarde... Buscando Caminho para Importar CT-e."
            Application.DoEvents()
            ' The import folder comes from the system default settings; an empty result leaves the
            ' designer's path in ed_ArquivoXML.
            Caminho = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CAMINHO_IMPORTAR_CTE", "SEL_CONFIGURACOES_PADRAO_SISTEMA", "", "", "")

            If Not String.IsNullOrEmpty(Caminho) Then
                ed_ArquivoXML.Text = Caminho
            End If

            '====================================
            'BUSCA AS CONFIGURAÇÕES USUÁRIO
            '====================================
            Dim Ds_Configuracoes_Usuario As New System.Data.DataSet

            Ds_Configuracoes_Usuario = Get_Configuracoes_Usuario()

            With Ds_Configuracoes_Usuario
                If .Tables.Count > 0 Then
                    If .Tables(0).Rows.Count > 0 Then
                        ' The value is turned into text before CBool, so "True" and "False"
                        ' convert, but a DBNull becomes an empty string, which CBool rejects. That
                        ' sends control to the Catch and skips the rest of Load.
                        X_Permitir_Usuario_Almoxarifado = CBool(.Tables(0).Rows(0)("X_PERMITIR_INFORMAR_ALMOXARIFADO").ToString)
                    End If
                End If
            End With

            '====================================
            'BUSCA AS CONFIGURAÇÕES DA FILIAL
            '====================================
            Dim Ds_Configuracoes_Filial As New System.Data.DataSet

            Ds_Configuracoes_Filial = Get_Configuracoes_Filial()

            With Ds_Configuracoes_Filial
                If .Tables.Count > 0 Then
                    If .Tables(0).Rows.Count > 0 Then
                        ' Numero_Regime_Apuracao_Custo must be set here, before
                        ' Carrega_Configuracoes_Filial reads it to decide which panels to show.
                        Numero_Casas_Decimais_Vl_Unitario = .Tables(0).Rows(0)("NR_CASAS_DECIMAIS_VALOR_UNITARIO").ToString
                        Numero_Regime_Apuracao_Custo = CInt(.Tables(0).Rows(0)("NR_REGIME_APURACAO_CUSTOS").ToString)
                    End If
                End If
            End With

            '====================================
            'BUSCA AS CONFIGURAÇÕES PADRÃO DO SISTEMA
            '====================================
            Dim Ds_Configuracoes_Padrao_Sistema As New System.Data.DataSet

            Ds_Configuracoes_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()

            With Ds_Configuracoes_Padrao_Sistema
                If .Tables.Count > 0 Then
                    If .Tables(0).Rows.Count > 0 Then
                        ' Ds_Caminho_CTe gets the folder found earlier only when the system
                        ' defaults have a row.
                        Ds_Caminho_CTe = Caminho
                        ' Unlike the other flags, this one is passed to CBool directly rather than
                        ' through ToString.
                        validarFiliaisCarteiraPagamento = CBool(.Tables(0).Rows(0)("X_VALIDAR_CLIENTES_FILIAL"))
                    End If
                End If
            End With

            '====================================
            'BUSCA AS CONFIGURAÇÕES COMPRAS
            '====================================
            Dim Ds_Configuracoes_Compras As New System.Data.DataSet

            Ds_Configuracoes_Compras = Get_Configuracoes_Compras()

            With Ds_Configuracoes_Compras
                If .Tables.Count > 0 Then
                    If .Tables(0).Rows.Count > 0 Then
                        ' Both purchase flags are read from the first row only; with no row they
                        ' keep their previous values.
                        X_Obrigatorio_Fornecedor_57_8 = CBool(.Tables(0).Rows(0)("X_OBRIGATORIO_FORNECEDOR_DESTINO_SPED_SINTEGRA").ToString)
                        X_Descontar_Retidos = CBool(.Tables(0).Rows(0)("X_DESCONTAR_RETIDOS_CONFORME_CONFIGURACAO_FORMA_PAGAMENTO").ToString)
                    End If
                End If
            End With

            '====================================
            'CARREGA CONFIGURAÇÕES DA FILIAL
            '====================================
            Call Carrega_Configuracoes_Filial()

            '====================================
            'CARREGA CONFIGURAÇÕES 
            '====================================
            Call Carrega_Configuracoes_Empresa()

            '====================================
            'CRIA O FORMULARIO PARA RECEBER FOCO
            '===================================
            Call Cria_TxtFoco(Me)

            ' Importing stays disabled until Carrega_Grid finds at least one row.
            btn_Importar.Enabled = False

            '====================================
            'Alinhar o Header
            '====================================
            Call Alinha_Header()

            ' The timer is started only when _isTempoEsperaPesquisaZen is set.
            If _isTempoEsperaPesquisaZen Then
                IniciarCronometro()
            End If

            ' The integration search range defaults to one calendar month before today through
            ' today, both written as day/month/year.
            txt_dataInicialZen.Text = DateTime.Now.AddMonths(-1).ToString("dd/MM/yyyy")
            txt_dataFinalZen.Text = DateTime.Now.ToString("dd/MM/yyyy")

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Moving the header selection reloads the detail grid; with no rows there is nothing to load.
    ''' </summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        If dgv_Pesquisa.RowCount > 0 Then
            Carrega_Grid_Itens()
        End If
    End Sub

#End Region

End Class
