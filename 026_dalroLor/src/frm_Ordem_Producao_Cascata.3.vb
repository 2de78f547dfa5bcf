' Builds a cascading production-order screen: a typed order code loads the order header, fills one
' grid with the materials the order produces, and fills a detail grid with what each of them
' consumes and whether stock covers it. Most toolbar buttons send the matching shortcut key, and
' the form's KeyDown handler acts on those keys by opening the order search, showing table
' information or closing the form. Data flows from BuscarOrdemProducao to BuscarProdutoProduzido,
' then to AdicionarProdutoProduzido, then to BuscarItensOP or buscarItensProduto, and finally to
' AdicionarMateriaisConsumo. These steps share the Contador field, the produced grid's current row
' and the _ordemProducaoServico service. Leaving the code field deletes this user's rows for the
' shown order from the temporary cascade table.
Imports System.Reflection
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Interfaces
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Servicos
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.BD.Tabelas.Materiais
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Ordem_Producao_Cascata
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Images are taken by fixed index from the main form's shared image list, so these indices
    ''' must match that list's order; a missing index raises an error that is reported through
    ''' Trata_Erros instead of stopping the form.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            'Carrega imagens do menu
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_Executar_Verificacao.Image = frm_Principal.img_Menus.Images(20)
            btnVoltar.Image = frm_Principal.img_Menus.Images(26)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' Braces around the key name are the SendKeys syntax for named keys, so the button
            ' acts like pressing the help shortcut.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the information shortcut, which the Cd_InfoTab branch of the KeyDown handler
            ' answers by calling Informacao_Tabelas for the order table.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            ' Sends the exit shortcut instead of closing directly, so the close goes through the
            ' same Cd_Sair branch of KeyDown as the key itself.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each branch tests one shortcut code with Shift up (a False Shift compares equal to 0). It
    ''' leaves e.Handled False so the key still propagates, and it exits so that at most one branch
    ''' runs. The Salvar and Editar branches do nothing more here.
    ''' </summary>
    Private Sub frm_Ordem_Producao_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            'Argumento para tecla de Atalho [Novo].
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                'Proteção para não gerar erro quando o campo está oculto [Visible = false].
                If txt_Cliente.Enabled Then txt_Cliente.Focus()
                Exit Sub
            End If
            'Argumento para tecla de Atalho [Salvar].
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Exit Sub
            End If
            'Argumento para tecla de Atalho [Pesquisar].
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                'Dependendo da Tela, Verifica se Existe Valor no Campo Chave.
                If Verifica_Localizar(lbl_Cod.Text, "TBL_ORDEM_PRODUCAO", "CD_ENTRADA", 0) Then frm_Principal.ErrorProvider.Clear()

                'Verifica Provider Para Poder Acessar [Somente Provider sem Erro].
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                'Carrega Form de Pesquisa de Ordens de Produção.
                frm_Nome = Me.Name
                ' frm_Nome is set to this form's name just before the order search form is opened,
                ' so that form can read it.
                Call Centra_Pesquisa(frm_PesqOrdem_Producao, "frm_Ordem_Producao_Casacata", False, False)
                Exit Sub
            End If
            'Argumento para tecla de Atalho [Editar].
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Exit Sub
            End If
            'Argumento para tecla de Atalho [Informação].
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO", "SEL_ORDEM_PRODUCAO")
                Exit Sub
            End If
            'Argumento para tecla de Atalho [Sair].
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Exit Sub after Close keeps the handler from touching the form once it is
                ' closing.
                Call Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Producao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            'Se o Enter Normal Estiver Habilitado.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so it already holds this form's name when
            ' the search shortcut is processed.
            frm_Chamou = Me.Name
            Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        ' Runs inside the Try, so a failure here, such as lbl_Cod.Text not converting to an
        ' integer, is reported through Trata_Erros. It also runs before the cancel
        ' check, so the temporary rows are removed even when focus is leaving for the cancel
        ' button.
        Try
            Dim comando As New ADODB.Command
            comando.ActiveConnection = cnBanco
            ' The ? placeholders are bound in the order the parameters are appended below: the
            ' user code first, then the order code in lbl_Cod, both as integers.
            comando.CommandText = "DELETE FROM  DBO.TMP_ORDEM_PRODUCAO_CASCATA WHERE CD_USUARIO = ? AND CD_ENTRADA = ?"
            comando.Parameters.Append(comando.CreateParameter("CD_USUARIO", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , Variaveis.Codigo_Usuario))
            comando.Parameters.Append(comando.CreateParameter("CD_ENTRADA", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , lbl_Cod.Text))
            comando.Execute()

            'Se o Foco Estiver no Botão Cancelar Sai da Rotina.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            'Verifica se o Formulário Está Ativo Antes de Inicializar Rotinas.
            If Not Verifica_Formulario_Ativo(Me) Then Exit Sub

            'Seta Texto da Barra de Status.
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub BuscarProdutoProduzido(codigoOrdem As Integer, Optional codigoPai As Integer = 0)
        ' DoEvents lets the status bar repaint before the service calls, which can take time.
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
        Application.DoEvents()

        Dim ProdutosProduzido = _ordemProducaoServico.BuscarMaterialProduzido(codigoOrdem)

        ' Both grids are emptied before refilling so rows from an earlier order do not mix in;
        ' each produced row added below then reloads the detail grid.
        dgv_Produtos_Produzido.Rows.Clear()
        dgv_Detalhamento.Rows.Clear()

        For Each Produto In ProdutosProduzido
            ' codigoPai is passed unchanged to every row. With the default of 0, each row loads
            ' its details through BuscarItensOP; a positive value sends the row quantity to
            ' buscarItensProduto instead.
            AdicionarProdutoProduzido(codigoPai, Produto.CodigoItem.ToString, Produto.CodigoMaterial, Produto.DescricaoMaterial.ToString, Produto.QuantidadeProduzida, Produto.TotalCustoConsumo.ToString)
        Next

        ' The back button is hidden whenever this list is rebuilt.
        btnVoltar.Visible = False

        frm_Principal.st_Status.Text = "Pronto."
        Application.DoEvents()
    End Sub

    Public Sub BuscarOrdemProducao()
        ' Non-numeric text does nothing, so the later CInt(txt_Codigo.Text) calls in BuscarItensOP
        ' only run after this check has passed.
        If IsNumeric(txt_Codigo.Text) Then
            OrdemProducao = _ordemProducaoServico.BuscarOrdemDeProducao(txt_Codigo.Text)

            If OrdemProducao IsNot Nothing Then
                ' Before anything is displayed, each produced material is passed to
                ' VerificarRedundancias. The first one that fails shows the values held in
                ' FichaTecnicaRedundante and ItemRedundante and stops the load.
                Dim listaItens = _ordemProducaoServico.BuscarMaterialProduzido(OrdemProducao.Codigo)

                For Each item In listaItens
                    If Not VerificarRedundancias(item.CodigoMaterial) Then
                        MessageBox.Show("Existem itens relacionados à fichas técnicas tornando o processo redundante." & vbNewLine &
                                        " Ficha Técnica: " & FichaTecnicaRedundante & vbNewLine &
                                        "Item :" & ItemRedundante, "Cancelando operação!!",
                                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' The form is disposed, and Exit Sub is needed so no later line touches
                        ' its disposed controls.
                        Me.Dispose()
                        Exit Sub
                    End If
                Next
            End If

            ' The second null test also covers an order that was not found, which falls to the
            ' Else message below.
            If OrdemProducao IsNot Nothing Then
                'Carrega Variavel de Controle de Pesquisa
                Codigo_Pesquisado = CInt(OrdemProducao.Codigo)

                lbl_Cod.Text = OrdemProducao.Codigo
                ed_Status.Text = OrdemProducao.Status
                txt_Cliente.Text = OrdemProducao.CodigoCliente
                ed_Filial.Text = OrdemProducao.CodigoFilial

                'ENCONTRAR A RAZAO SOCIAL DA FILIAL PELO CODIGO
                If ed_Filial.Text <> "" Then
                    ' The branch description is looked up only for a non-empty code, and the label
                    ' is cleared when the lookup fails, so no name from an earlier order remains.
                    If Not BuscaNomePesquisaSecundaria(ed_Filial.Text, "TBL_EMPRESAS_FILIAIS", lbl_Filial, ed_Filial, "DS_FILIAL", "CD_FILIAL", "", True, False) Then
                        lbl_Filial.Text = ""
                    End If
                Else
                    lbl_Filial.Text = ""
                End If

                If Not BuscaNomePesquisaSecundaria(ed_Status.Text, "TBL_STATUS", lbl_Status, ed_Status, "DS_STATUS", "CD_STATUS", "", True, False) Then
                    lbl_Status.Text = ""
                End If

                txt_DtEntrada.Text = OrdemProducao.DataEntrada

                ' The grids are loaded last, after the header fields are filled.
                BuscarProdutoProduzido(OrdemProducao.Codigo)
            Else
                MsgBox("Nenhum Registro Localizado!" & vbNewLine &
                "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)

                'Tratamento para não gerar erro quando o control está invisível [visible = false]
                If txt_Codigo.Enabled Then txt_Codigo.Focus()

                'Atribui vazio para o campo de pesquisa.
                txt_Codigo.Text = ""
            End If
        End If
    End Sub

    Private Sub AdicionarProdutoProduzido(codigoPai As Integer, codigoItem As String, codigoMaterial As String, descricaoMaterial As String, quantidade As Decimal, totalCusto As String)
        ' Values must follow the grid's column order: parent code, item, material, description,
        ' quantity, cost. Nothing leaves the image cell empty until it is set below.
        dgv_Produtos_Produzido.Rows.Add(Nothing, codigoPai, codigoItem, codigoMaterial, descricaoMaterial, quantidade, totalCusto)

        Application.DoEvents()

        ' Contador points at the row just added; for example, after a third row, Count 3 gives
        ' index 2. Because Contador is a shared field, AdicionarMateriaisConsumo overwrites it
        ' later.
        Contador = dgv_Produtos_Produzido.Rows.Count - 1
        ' Image 136 is used when ValidarQuantidadeItem returns True for this material and
        ' quantity, and 137 otherwise.
        If ValidarQuantidadeItem(dgv_Produtos_Produzido.Rows(Contador).Cells("CD_MATERIAL_PRODUZIR").Value, quantidade) Then
            dgv_Produtos_Produzido.Rows(Contador).Cells("IMG_STATUS").Value = frm_Principal.img_Menus.Images(136)
        Else
            dgv_Produtos_Produzido.Rows(Contador).Cells("IMG_STATUS").Value = frm_Principal.img_Menus.Images(137)
        End If

        If codigoPai > 0 Then
            buscarItensProduto(quantidade)
        Else
            BuscarItensOP()
        End If
    End Sub

    ''' <summary>
    ''' Reads from the produced grid's current row, not necessarily the row just added, then refills
    ''' the detail grid with that row's consumed materials.
    ''' </summary>
    Private Sub BuscarItensOP()
        'Buscar Codigo da Ficha Técnica
        Dim MaterialConsumo As List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
        Dim MateriaisFTecnica As List(Of MateriaisFichaTecnica)

        'Verifica se Tem Conteúdo no Grid
        If dgv_Produtos_Produzido.Rows.Count > 0 Then
            MaterialConsumo = New List(Of Mivorio.Empresarial.Entities.Materiais.MaterialConsumo)
            MateriaisFTecnica = New List(Of MateriaisFichaTecnica)

            dgv_Detalhamento.Rows.Clear()

            'Passa Código do Item para Filtrar se Tem Ficha Técnica.
            MaterialConsumo = _ordemProducaoServico.BuscarOrdemProducaoConsumo(dgv_Produtos_Produzido.CurrentRow.Cells("CD_ITEM_PRODUZIR").Value, txt_Codigo.Text)

            ' The produced quantity for the order and material is kept in _quantidadeProduzidaOP
            ' for use outside this method.
            _quantidadeProduzidaOP = _ordemProducaoServico.BuscarQuantidadeMaterialProduzido(CInt(txt_Codigo.Text), CInt(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value))

            For Each produto In MaterialConsumo
                'buscar produto de ficha tecnica
                MateriaisFTecnica = _ordemProducaoServico.BuscarMateriasFichaTecnica(produto.CodigoMaterial)
                ' Besides the technical-sheet query, each consumed material costs a further lookup
                ' just for its description.
                AdicionarMateriaisConsumo(dgv_Produtos_Produzido.CurrentRow.Cells("CD_MATERIAL_PRODUZIR").Value, produto.CodigoItem, produto.CodigoMaterial, _ordemProducaoServico.BuscarMaterial(produto.CodigoMaterial).Descricao, IIf(MateriaisFTecnica.Count > 0, "Sim", "Não"), produto.NumeroQuantidadeApontada, produto.ValorTotalQuantidadeApontada, produto.Codigo)
            Next

            ' Sorting after every row is added keeps the details in ascending CD_ITEM order,
            ' whatever order the service returned them in.
            dgv_Detalhamento.Sort(dgv_Detalhamento.Columns("CD_ITEM"), System.ComponentModel.ListSortDirection.Ascending)
        End If
    End Sub

    ''' <summary>
    ''' Checks the material's available stock for the session's company and branch against the
    ''' required quantity, and records any shortage in the row.
    ''' </summary>
    Private Sub AdicionarMateriaisConsumo(codigoSuperior As Integer, codigoItem As Integer, codigoMaterial As Integer, descricaoMaterial As String, fichaTecnica As String, quantidade As Decimal, valorTotal As Decimal, codigoItemMaterial As Integer)

        ' A new repository is created on each call, over the shared instance from
        ' RepositorioBaseEmpresarial.ObterInstancia.
        Dim repositorioMaterial As New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        Dim quantidadeDisponivel = repositorioMaterial.BuscarQuantidadeDisponivel(codigoMaterial, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)

        ' Example: 10 available and 4 required takes this branch with a shortage of 0, while 3
        ' available and 5 required goes to the Else.
        If quantidadeDisponivel >= quantidade Then
            dgv_Detalhamento.Rows.Add(Nothing, codigoSuperior, codigoItem, codigoMaterial, descricaoMaterial, fichaTecnica, quantidade, valorTotal, codigoItemMaterial, quantidadeDisponivel, 0D)
            Application.DoEvents()

            Contador = dgv_Detalhamento.Rows.Count - 1
            If Contador >= 0 Then
                ' The status image is chosen by reading the shortage cell back after the row
                ' exists; in this branch that cell was written as 0D.
                If dgv_Detalhamento.Rows(Contador).Cells("NR_QUANTIDADE_FALTA").Value > 0 Then
                    dgv_Detalhamento.Rows(Contador).Cells("IMG_STATUS_ITENS").Value = frm_Principal.img_Menus.Images(137)
                Else
                    dgv_Detalhamento.Rows(Contador).Cells("IMG_STATUS_ITENS").Value = frm_Principal.img_Menus.Images(136)
                End If
            End If
        Else
            ' The shortage is required minus available (5 − 3 = 2 in the example above), and image
            ' 137 is passed directly in the Add call.
            dgv_Detalhamento.Rows.Add(frm_Principal.img_Menus.Images(137), codigoSuperior, codigoItem, codigoMaterial, descricaoMaterial, fichaTecnica, quantidade, valorTotal, codigoItemMaterial, quantidadeDisponivel, quantidade - quantidadeDisponivel)
        End If
    End Sub

End Class
