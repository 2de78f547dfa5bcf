' Lets the user link stock natures to accounting tables for the current branch, then saves those
' links through an injected service. On Load the form resolves the service and wires each grid to
' its own binding source. Only on Shown are both grids filled, so loading depends on that setup
' having run first. Clicking a table's link button writes its code into every selected nature and
' flags it as changed, and the clear button empties one nature's link. Saving sends the whole
' nature list back and then reloads it, while the wired buttons and the form's key handler all
' route through one dispatcher.
Imports System.Reflection
Imports Ninject
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade.Dtos
Imports Mivorio.Empresarial.Negocios.Contabilidade.Interfaces
Public Class frm_Vincular_Tabela_Contabil_Natureza_Estoque

#Region "Atributos"
    ''' <summary>
    ''' ADO recordset filled by Get_Permissao_Usuario during setup and closed in EncerrarFormulario
    ''' when the form closes.
    ''' </summary>
    Private _tabelaPermissoes As ADODB.Recordset
    Private _bindingSource As BindingSource
    Private _bindingGridTabelas As BindingSource
    Private _bindingGridNaturezas As BindingSource
    ''' <summary>
    ''' Maps a field name to the control shown for it and is handed to every
    ''' IsSucessoRespostaServico call; its single entry pairs CodigoTabelaVinculada with the natures
    ''' grid.
    ''' </summary>
    Private _mapeamentoCampos As Dictionary(Of String, Control)
    ''' <summary>
    ''' Resolved from the Ninject kernel in InstanciarFormulario; every load and save goes through
    ''' it, so it must be set before ExibirFormulario runs.
    ''' </summary>
    Private _vincularTabelaContabilNaturezaServico As IVincularTabelaContabilNaturezaServico
#End Region

#Region "Métodos Privados"

    Private Sub InstanciarFormulario()
        _mapeamentoCampos = New Dictionary(Of String, Control)
        _vincularTabelaContabilNaturezaServico = IoC.Kernel.Get(Of IVincularTabelaContabilNaturezaServico)()
    End Sub

#Region "Binds"

    Private Sub BindarDadosTela()
        _bindingSource = New BindingSource
        _bindingGridNaturezas = New BindingSource
        _bindingGridTabelas = New BindingSource

        dgvNaturezas.RowTemplate.Height = 20
        dgvNaturezas.DataSource = _bindingGridNaturezas
        ' Columns are not generated from the DTO properties, so only the grid's own columns
        ' appear.
        dgvNaturezas.AutoGenerateColumns = False

        dgvTabelasContabeis.RowTemplate.Height = 20
        dgvTabelasContabeis.DataSource = _bindingGridTabelas
        dgvTabelasContabeis.AutoGenerateColumns = False

        _mapeamentoCampos.Add("CodigoTabelaVinculada", dgvNaturezas)

        ' Each filter combo starts on its first entry; this throws if a combo has no items, and
        ' PrepararFormulario's Catch then reports it.
        cmbCampoNatureza.SelectedIndex = 0
        cmbMetodoNatureza.SelectedIndex = 0
        cmbCampoTabelaContabil.SelectedIndex = 0
        cmbMetodoTabelaContabil.SelectedIndex = 0
    End Sub

#End Region

#End Region

#Region "Métodos Públicos"

#End Region

#Region "Eventos"

    Private Sub frm_Vincular_Tabela_Contabil_Natureza_Estoque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PrepararFormulario()
    End Sub

    Private Sub frm_Vincular_Tabela_Contabil_Natureza_Estoque_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ExibirFormulario()
    End Sub

    Private Sub frm_Vincular_Tabela_Contabil_Natureza_Estoque_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frm_Vincular_Tabela_Contabil_Natureza_Estoque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frm_Vincular_Tabela_Contabil_Natureza_Estoque_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        EncerrarFormulario()
    End Sub

    Private Sub btnAjuda_Click(sender As Object, e As EventArgs) Handles btnAjuda.Click
        ExecutarAcaoTeclaAtalho(Cd_Ajuda, False)
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        ExecutarAcaoTeclaAtalho(Cd_InfoTab, False)
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs)
        ExecutarAcaoTeclaAtalho(Cd_Sair, False)
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        ExecutarAcaoTeclaAtalho(Cd_Salvar, False)
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        ExecutarAcaoTeclaAtalho(Cd_Sair, False)
    End Sub
    Private Sub btnLimpaVinculos_Click(sender As Object, e As EventArgs) Handles btnLimpaVinculos.Click
        ExecutarAcaoTeclaAtalho(Cd_Novo, False)
    End Sub

    ''' <summary>
    ''' Only a click on the BTN_VINCULAR column of a data row acts; header clicks give negative
    ''' indices and are ignored.
    ''' </summary>
    Private Sub dgvTabelasContabeis_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTabelasContabeis.CellClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgvTabelasContabeis.Columns(e.ColumnIndex).Name = "BTN_VINCULAR" Then

            ' The current nature only guards against an empty or unselected list; the link is then
            ' applied to every selected nature row, so three selected rows all receive the clicked
            ' table's code.
            If _bindingGridNaturezas.Current Is Nothing Then
                MsgBox("Selecione uma Natureza de Estoque na lista da esquerda primeiro!", MsgBoxStyle.Exclamation, "Aviso")
            Else
                Dim tabelaSelecionada As TabelaContabilVinculoDto = dgvTabelasContabeis.Rows(e.RowIndex).DataBoundItem
                For Each item As DataGridViewRow In dgvNaturezas.SelectedRows
                    Dim natureza As NaturezaVinculoDto = item.DataBoundItem
                    natureza.CodigoTabelaVinculada = tabelaSelecionada.CodigoTabelaContabil
                    natureza.IsAlterado = True
                Next
                ' Several rows may have changed, so the whole list is refreshed rather than one
                ' item.
                _bindingGridNaturezas.ResetBindings(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing sets the link to Nothing and marks the nature changed, so Gravar sends it even
    ''' though no table is chosen.
    ''' </summary>
    Private Sub dgvNaturezas_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNaturezas.CellClick
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso dgvNaturezas.Columns(e.ColumnIndex).Name = "BTN_LIMPAR_VINCULADO" Then
            Dim natureza As NaturezaVinculoDto = dgvNaturezas.Rows(e.RowIndex).DataBoundItem
            natureza.CodigoTabelaVinculada = Nothing
            natureza.IsAlterado = True
            ' Only the current item is redrawn, since a single nature changed.
            _bindingGridNaturezas.ResetCurrentItem()
        End If
    End Sub

    Private Sub txtFiltro_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFiltro.KeyDown
        If e.KeyCode = Keys.Return Then
            ' SuppressKeyPress swallows the Enter so no KeyPress follows; the natures grid then
            ' reloads using the current field, method and filter text.
            e.SuppressKeyPress = True
            CarregarDadosGridNaturezas()
        End If
    End Sub

    Private Sub txtFiltroTabelasContabeis_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFiltroTabelasContabeis.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Same as the natures filter: Enter is swallowed and only the accounting tables grid
            ' reloads.
            e.SuppressKeyPress = True
            CarregarDadosGridTabelasContabeis()
        End If
    End Sub

#End Region

#Region "Métodos"

#Region "Métodos Obrigatórios"

    ''' <summary>
    ''' Runs on Shown, after PrepararFormulario has created the service and binding sources; if the
    ''' natures load throws, the tables load is skipped and the error is reported once.
    ''' </summary>
    Private Sub ExibirFormulario()
        Try

            CarregarDadosGridNaturezas()
            CarregarDadosGridTabelasContabeis()

        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub
    Private Sub CarregarDadosGridNaturezas()

        ' Field and method are sent as the combos' display text, not their indices, along with the
        ' filter text and the current branch code.
        Dim respostaServico = _vincularTabelaContabilNaturezaServico.ObterRegistrosNaturezas(cmbCampoNatureza.Text, cmbMetodoNatureza.Text, txtFiltro.Text, Codigo_Filial)

        ' On a failed response the grid keeps its previous list.
        If IsSucessoRespostaServico(respostaServico, _mapeamentoCampos, True) Then

            ' Wrapping the DTOs in a BindingList lets the grid show edits made directly on the
            ' DTOs once the binding source is reset.
            _bindingGridNaturezas.DataSource = New ComponentModel.BindingList(Of NaturezaVinculoDto)(respostaServico.Dados)

        End If

    End Sub
    Private Sub CarregarDadosGridTabelasContabeis()

        Dim respostaServico = _vincularTabelaContabilNaturezaServico.ObterRegistrosTabelasContabeis(cmbCampoTabelaContabil.Text, cmbMetodoTabelaContabil.Text, txtFiltroTabelasContabeis.Text)

        If IsSucessoRespostaServico(respostaServico, _mapeamentoCampos, True) Then

            _bindingGridTabelas.DataSource = New ComponentModel.BindingList(Of TabelaContabilVinculoDto)(respostaServico.Dados)

        End If

    End Sub
    ''' <summary>
    ''' With Shift held nothing runs, and codes outside the four cases are ignored; exceptions from
    ''' Limpar, Gravar or Close are reported here.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Optional Shift As Boolean = False)
        Try
            If Not Shift Then
                Select Case KeyCode
                    Case Cd_Novo
                        Limpar()
                    Case Cd_Salvar
                        Gravar()
                    Case Cd_InfoTab
                        Informacao_Tabelas(Me, "TBL_CME", "TBL_CONTABIL_TABELA_CONTABIL")
                    Case Cd_Sair
                        Close()
                End Select
            End If
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub

    Private Sub PrepararFormulario()
        Try
            InstanciarFormulario()
            BindarDadosTela()
            ChamarMetodosObrigatoriosWindowsForms()
        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub

    Private Sub ChamarMetodosObrigatoriosWindowsForms()
        Cria_TxtFoco(Me)
        Get_Permissao_Usuario(_tabelaPermissoes, Me)
        Dicas_BarraMenu(Me, navBar)
        CarregarIconesBotoes()
    End Sub

    Private Sub EncerrarFormulario()
        Try

            ' The recordset is closed only when its State equals 1, and is then released before
            ' Libera_Form.
            If _tabelaPermissoes.State = 1 Then _tabelaPermissoes.Close()
            _tabelaPermissoes = Nothing
            Libera_Form(Me)

        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub

    Private Sub CarregarIconesBotoes()
        Try

            navBar.ImageList = frm_Principal.img_Menus
            btnAjuda.Image = frm_Principal.img_Menus.Images(7)
            btnInformacao.Image = frm_Principal.img_Menus.Images(8)

        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub
    Private Sub Gravar()
        Try
            _bindingGridNaturezas.EndEdit() ' Para garantir que a última edição seja capturada

            ' The cast expects the natures grid to have been loaded; the whole list, changed or
            ' not, is sent to GravarVinculos.
            Dim naturezaParaGravar = CType(_bindingGridNaturezas.DataSource, ComponentModel.BindingList(Of NaturezaVinculoDto)).ToList()

            ' Saving is refused when no row has IsAlterado set, for example right after a reload
            ' with no link or clear clicks.
            If Not (naturezaParaGravar.Any(Function(x) x.IsAlterado)) Then
                MsgBox("Não há registros para gravar.", MsgBoxStyle.Exclamation, "Aviso")
                Exit Sub
            End If

            Atualizar_Menu_Status("Aguarde... Gravando dados.")

            Dim respostaServico = _vincularTabelaContabilNaturezaServico.GravarVinculos(naturezaParaGravar, Codigo_Filial)

            ' On a failed response the status bar is reset and the edits stay in the grid, so the
            ' user can try again.
            If Not IsSucessoRespostaServico(respostaServico, _mapeamentoCampos, True) Then
                Atualizar_Menu_Status("Pronto.")
                Exit Sub
            End If

            MsgBox("Vínculos salvos com sucesso!", MsgBoxStyle.Information, "Sucesso")

            Atualizar_Menu_Status("Pronto.")

            ' Reloading replaces the list with data returned by the service, so the grid shows
            ' what was stored.
            CarregarDadosGridNaturezas()

        Catch ex As Exception
            TratarException(ex, MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub
    Private Sub Limpar()
        Try

            ' Declining keeps every unsaved link in the grid.
            If Not MsgBoxYesNo("Deseja descartar as alterações e recarregar os dados originais?", MsgBoxStyle.Question) Then
                Exit Sub
            End If

            Loading_Inicia(False)
            cmbCampoNatureza.SelectedIndex = 0
            cmbMetodoNatureza.SelectedIndex = 0
            cmbCampoTabelaContabil.SelectedIndex = 0
            cmbMetodoTabelaContabil.SelectedIndex = 0
            txtFiltro.Text = ""
            txtFiltroTabelasContabeis.Text = ""
            ' Filters are reset before reloading, so both grids come back with the default field,
            ' method and empty text.
            CarregarDadosGridNaturezas()
            CarregarDadosGridTabelasContabeis()
            Loading_Fim(False)

        Catch ex As Exception
            ' Loading_Fim also runs here, so the loading indicator ends even when a reload fails.
            Loading_Fim(False)
            TratarException(ex, MethodBase.GetCurrentMethod.Name, "")
        End Try
    End Sub

#End Region

#End Region

#Region "Classes Privadas"

#End Region

End Class
