' Fills and looks up the filter fields of the armament map report screen.
' CarregarConfiguracoesIniciais sets the period to the first day of the current month through
' today, loads the session company and branch codes with their names, and gives a first selection
' to each option combo that has items but none selected. Most lookups go through BuscarRegistro:
' it resets the shared search globals (frm_Nome, Codigo_Pesquisado, SelecionouRegistroPesquisa),
' opens the search dialog with Centra_Pesquisa and, only when a row came back, loads code and name
' with BuscaNomePesquisaSecundaria. The calibre lookup builds its own ParametrosPesquisa grid
' instead and afterwards reads only Codigo_Pesquisado.
Partial Public Class frm_Rel_Armamentos_Mapas_Entrada_E_Saida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each button takes an image by its position in frm_Principal's shared image list, so
    ''' reordering that list changes these icons.
    ''' </summary>
    Private Sub CarregarImagensMenu()
        bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Executar.Image = frm_Principal.img_Menus.Images(20)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
        btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images(145)
    End Sub

    ''' <summary>
    ''' The screen opens on the current month, the session company and branch and the first item
    ''' of each option list.
    ''' </summary>
    Private Sub CarregarConfiguracoesIniciais()
        Dim hoje As Date = Busca_DataHora_Servidor(1)
        ' The period starts on day 1 of hoje's month and ends on hoje itself; a hoje of the 17th
        ' gives the 1st through the 17th of that month.
        field_data_inicial.Text = Format(New Date(hoje.Year, hoje.Month, 1), "dd/MM/yyyy")
        field_data_final.Text = Format(hoje, "dd/MM/yyyy")
        field_empresa.Text = Codigo_Empresa
        BuscaNomePesquisaSecundaria(field_empresa.Text, "TBL_EMPRESAS", lbl_empresa, field_empresa, "DS_EMPRESA", "CD_EMPRESA", "", False, False)
        field_filial.Text = Codigo_Filial
        ' The branch name is filtered by the session company in Codigo_Empresa, not by the text in
        ' field_empresa.
        BuscaNomePesquisaSecundaria(field_filial.Text, "TBL_EMPRESAS_FILIAIS", lbl_filial, field_filial, "DS_FILIAL", "CD_FILIAL", "CD_EMPRESA = " & Codigo_Empresa, False, False)
        For Each combo In {cmb_relatorio, cmb_layout, cmb_modelo, cmb_modo_impressao, cmb_movimentacoes, cmb_controle_armamento}
            ' A combo that already has a selection keeps it, and an empty combo is left alone
            ' because index 0 would not exist.
            If combo.Items.Count > 0 AndAlso combo.SelectedIndex < 0 Then combo.SelectedIndex = 0
        Next
    End Sub

    ''' <summary>
    ''' Opens a search and, when a row was picked, shows its code and name in the field pair.
    ''' </summary>
    Private Sub BuscarRegistro(pesquisa As Form, programa As String, tabela As String, campoNome As Label, campoCodigo As TextBox, descricao As String, codigo As String, Optional filtro As String = "")
        ' frm_Nome gets only the first 17 characters of the form name, which for this form is
        ' "frm_Rel_Armamento"; the calibre lookup passes the full name instead.
        frm_Nome = Microsoft.VisualBasic.Left(Name, 17)
        ' Both results are reset first, so a value left by an earlier search is not taken as a new
        ' pick.
        Codigo_Pesquisado = 0
        SelecionouRegistroPesquisa = False
        Centra_Pesquisa(pesquisa, programa, False, False)
        ' Either signal is enough, so a picked row whose code is 0 still loads, as long as the
        ' flag was set.
        If SelecionouRegistroPesquisa OrElse Codigo_Pesquisado > 0 Then
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, tabela, campoNome, campoCodigo, descricao, codigo, filtro, True, False)
        End If
    End Sub

    Private Sub BuscarRegistroEmpresa()
        BuscarRegistro(frm_PesqEmpresa, "frm_Empresa", "TBL_EMPRESAS", lbl_empresa, field_empresa, "DS_EMPRESA", "CD_EMPRESA")
    End Sub

    Private Sub BuscarRegistroFilial()
        BuscarRegistro(frm_PesqFilial, "frm_Filial", "TBL_EMPRESAS_FILIAIS", lbl_filial, field_filial, "DS_FILIAL", "CD_FILIAL", "CD_EMPRESA = " & Codigo_Empresa)
    End Sub

    Private Sub BuscaRegistroProduto()
        ' Unlike the other lookups, the program name passed here is a report screen's name rather
        ' than a registration form's name.
        BuscarRegistro(frm_PesqMateriais, "frm_Rel_Armamentos_Mapas", "TBL_MATERIAIS", lbl_produto, field_produto, "DS_MATERIAL", "CD_MATERIAL")
    End Sub

    Private Sub BuscarRegistroGrupo()
        BuscarRegistro(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", "TBL_MATERIAIS_GRUPO", lbl_grupo_mapa, field_grupo_mapa, "DS_GRUPO", "CD_GRUPO")
    End Sub

    Private Sub BuscarRegistroEntidade()
        BuscarRegistro(frm_PesqEntidades, "frm_Clientes", "TBL_ENTIDADES", lbl_entidade, field_entidade, "DS_ENTIDADE", "CD_ENTIDADE")
    End Sub

    ''' <summary>
    ''' The calibre search lists TBL_CALIBRES_ARMAMENTOS and allows one row.
    ''' </summary>
    Private Sub BuscarRegistroCalibre()
        Variaveis.frm_Nome = Name
        Variaveis.Codigo_Pesquisado = 0
        Dim p As New ParametrosPesquisa()
        p.tituloFormulario = "Pesquisa de Calibre"
        p.AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        p.AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 800, True, True, DataGridViewContentAlignment.NotSet)
        p.tabelaPesquisa = "TBL_CALIBRES_ARMAMENTOS"
        p.sqlPesquisa = "SELECT CD_CODIGO, DS_DESCRICAO FROM TBL_CALIBRES_ARMAMENTOS"
        Dim f As New frmPesquisaPadraoPraticagem(p, 0)
        f.ShowDialog()
        ' ShowDialog blocks until the dialog closes, so Codigo_Pesquisado is read only after the
        ' pick. A code of 0 or less, or a cancel, leaves the calibre fields unchanged.
        If Variaveis.Codigo_Pesquisado > 0 Then
            BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_CALIBRES_ARMAMENTOS", lbl_calibre, field_calibre, "DS_DESCRICAO", "CD_CODIGO", "", True, False)
        End If
    End Sub

End Class
