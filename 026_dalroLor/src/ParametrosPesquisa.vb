''' <summary>
''' Holds the settings for a search screen: its title, table, SQL pieces and flags, plus a primary
''' grid and an optional secondary grid whose columns are built one at a time. Columns flagged as
''' searchable also add an entry to a combo box and to two lists kept in the same order. Because of
''' that shared order, the combo's selected index can be passed straight to GetCampoTabela and
''' GetMetodoPesquisaCampo. Callers add the columns first and then fetch the grid and the combo box.
''' </summary>
Public Class ParametrosPesquisa
    Public tituloFormulario As String = ""
    Private gridDadosPesquisa As New DataGridView
    Public tabelaPesquisa As String = ""
    Public sqlPesquisa As String = ""
    Public filtroSqlPesquisa As String = ""
    Public textoPesquisa As String = ""
    Private cmbCampos As New ComboBox

    ''' <summary>
    ''' Both lists line up with cmbCampos.Items by index: field name and varchar flag.
    ''' </summary>
    Private camposTabelaPesquisa As New ArrayList
    Private metodoPesquisaCampos As New ArrayList

    Public habilitaFiltroMultiplo As Boolean = False
    Public habilitarFiltro As Boolean = False
    Public habilitaMultSelecao As Boolean = False

    Public orderBy As String = ""
    Public groupBy As String = ""

    Public HabilitarSecundaGrid As Boolean = False
    Public GridDadosPesquisaSecundaria As New DataGridView
    Public TituloTabPanelGridSecundaria As String = ""
    Public TabelaPesquisaGridSecundaria As String = ""
    Public SqlPesquisaGridSecundaria As String = ""
    Public FiltroVinculoPrimeiraGrid As String = ""

    Public OrdenarGridSecundaria As String = ""
    Public AgruparGridSecundaria As String = ""

    Public apenasVisualizacao As Boolean = False

    ''' <summary>
    ''' Appends to all three lists together; adding to only one would shift every later index
    ''' lookup.
    ''' </summary>
    Private Function AdicionarCampoPesquisa(ByVal campoParaUsuarioVer As String, ByVal campoTabela As String, ByVal campoVarchar As Boolean)
        cmbCampos.Items.Add(campoParaUsuarioVer)
        camposTabelaPesquisa.Add(campoTabela)

        metodoPesquisaCampos.Add(campoVarchar)
    End Function

    Public Function GetComboBoxPesquisa() As ComboBox
        ' DropDownList blocks typed text, so a selection is always one of the stored entries; with
        ' no selection the index is -1, which the getters below cannot resolve.
        cmbCampos.DropDownStyle = ComboBoxStyle.DropDownList
        Return cmbCampos
    End Function

    Public Function GetTabelaPesquisa() As String
        Return tabelaPesquisa
    End Function

    ''' <summary>
    ''' The index must fall between zero and the number of searchable columns minus one.
    ''' </summary>
    Public Function GetCampoTabela(ByVal indiceComboBox As Integer) As String
        Return camposTabelaPesquisa(indiceComboBox)
    End Function

    Public Function GetMetodoPesquisaCampo(ByVal indiceComboBox As Integer) As Boolean
        Return metodoPesquisaCampos(indiceComboBox)
    End Function

    Public Function AdicionarColunaGrid(ByVal campoParaUsuarioVer As String, ByVal campoTabela As String, ByVal tamanhoResponsivo As Boolean, ByVal tamanho As Integer, Optional campoParaPesquisa As Boolean = False, Optional ByVal campoVarchar As Boolean = False, Optional alinhamento As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet)
        Dim objNovaColuna As New DataGridViewTextBoxColumn
        ' A qualified name such as "c.nome" keeps "c.nome" as the column Name but binds to "nome";
        ' an unqualified "nome" is used as is.
        Dim campoTabelaSplit() As String = Split(Trim(campoTabela), ".")

        objNovaColuna.Name = campoTabela
        objNovaColuna.DataPropertyName = If(campoTabelaSplit.Count = 1, campoTabela, campoTabelaSplit(1))
        objNovaColuna.HeaderText = campoParaUsuarioVer
        objNovaColuna.DefaultCellStyle.Alignment = alinhamento
        objNovaColuna.HeaderCell.Style.Alignment = alinhamento
        ' Fill shares the spare width among filled columns, while Width is still assigned below.
        If tamanhoResponsivo = True Then
            objNovaColuna.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Else
            objNovaColuna.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        End If
        objNovaColuna.Width = tamanho
        gridDadosPesquisa.Columns.Add(objNovaColuna)

        If campoParaPesquisa = True Then
            ' The label shown in the combo box is uppercased, but the stored table field keeps any
            ' qualifier for building the filter.
            AdicionarCampoPesquisa(campoParaUsuarioVer.ToUpper, campoTabela, campoVarchar)
        End If

    End Function

    ''' <summary>
    ''' Builds columns the same way as the primary grid but registers no search fields.
    ''' </summary>
    Public Function AdicionarColunaNaGridSecundaria(ByVal campoParaUsuarioVer As String, ByVal campoTabela As String, ByVal tamanhoResponsivo As Boolean, ByVal tamanho As Integer, Optional alinhamento As DataGridViewContentAlignment = DataGridViewContentAlignment.NotSet)
        Dim objNovaColuna As New DataGridViewTextBoxColumn
        Dim gridSecundaria As New DataGridView
        Dim campoTabelaSplit() As String = Split(Trim(campoTabela), ".")

        objNovaColuna.Name = campoTabela
        objNovaColuna.DataPropertyName = If(campoTabelaSplit.Count = 1, campoTabela, campoTabelaSplit(1))
        objNovaColuna.HeaderText = campoParaUsuarioVer
        objNovaColuna.DefaultCellStyle.Alignment = alinhamento
        objNovaColuna.HeaderCell.Style.Alignment = alinhamento
        If tamanhoResponsivo = True Then
            objNovaColuna.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Else
            objNovaColuna.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        End If
        objNovaColuna.Width = tamanho
        GridDadosPesquisaSecundaria.Columns.Add(objNovaColuna)

    End Function

    Public Function GetGrid() As DataGridView
        Return gridDadosPesquisa
    End Function

End Class
