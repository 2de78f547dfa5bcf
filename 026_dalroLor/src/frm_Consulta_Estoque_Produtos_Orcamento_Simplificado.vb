' Shows stock for the rows returned by SEL_ORCAMENTOS_ESTOQUE for the current user, plus warehouse
' stock and lot stock for the selected material in two detail grids. The Shown handler sets up
' permissions and layout, reads the company's warehouse-control flag, loads the main grid, then
' loads both details for the current row. A cell click later refreshes both details, and KeyUp
' refreshes only the detail named by the selected tab. The flag usaEstoqueAlmoxarifado decides
' which main-grid columns CellFormatting colours. nav_Bar is bound to whichever detail source was
' loaded last, and every error is passed to Trata_Erros.
Imports ADODB
Imports System.Data.OleDb
Imports System.Reflection
Public Class frm_Consulta_Estoque_Produtos_Orcamento_Simplificado
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in the Shown handler and, in Get_Permissao_User_OLD, opened
    ''' as a client-side ADODB recordset.
    ''' </summary>
    Dim TbPermissoes As Recordset = New Recordset 'Tabela de Permissoes de Acesso
    ''' <summary>
    ''' The dataset is cleared and refilled on each load, and the BindingSource below is pointed at
    ''' its first table, so the grid shows fresh rows without being rebuilt.
    ''' </summary>
    Dim Ds_Pesquisa_Item As DataSet = New DataSet 'DataSet da Pesquisa de Itens
    Dim Bs_Pesquisa_Item As BindingSource = New BindingSource
    Dim Dt_Adapter_Item As OleDbDataAdapter
    Dim Ds_Estoque_Almoxarifado As DataSet = New DataSet 'DataSet da Pesquisa de Almoxarifados do Material Selecionado
    Dim Bs_Estoque_Almoxarifado As BindingSource = New BindingSource
    Dim Ds_Estoque_Lotes As DataSet = New DataSet 'DataSet da Pesquisa de Lotes do Material Selecionado
    Dim Bs_Estoque_Lotes As BindingSource = New BindingSource
    Dim Cor As Color = System.Drawing.ColorTranslator.FromHtml("#EBEBEB")
    ''' <summary>
    ''' Stays False until the Shown handler reads the company flag; CellFormatting uses it to choose
    ''' between the warehouse columns and the branch/head-office quantity columns.
    ''' </summary>
    Dim usaEstoqueAlmoxarifado As Boolean = False

    ''' <summary>
    ''' Takes both button icons from the main form's shared image list by fixed index; an
    ''' out-of-range index raises an exception that goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Carrega Imagens de Menus '

            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the permission view for this form's name and the current user and reads its first
    ''' record; if no record comes back, the field access throws and the error goes to Trata_Erros.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            'Traz Permissao Acesso para Menu '
            With TbPermissoes
                ' A client-side cursor lets the recordset be read after the fetch without keeping
                ' a server cursor open.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing, TbPermissoes, SQL)
            SQL = String.Empty

            ' VB's And is not short-circuiting, so all three flags are read; the title gets the
            ' read-only suffix only when include, delete and alter are all False.
            If TbPermissoes("X_INCLUIR").Value = False And TbPermissoes("X_EXCLUIR").Value = False And TbPermissoes("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Headers are located by column name, so these columns must already exist in the designer,
    ''' because no data is bound yet when Shown calls this. If any name is missing, the exception
    ''' skips the remaining lines, including the AutoGenerateColumns settings at the end.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Estoque.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("CD_FILIAL_MATRIZ").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("DS_FILIAL_MATRIZ").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Estoque.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Estoque.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_ESTOQUE_ALMOXARIFADO_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_ESTOQUE_ALMOXARIFADO_MATRIZ").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Estoque.Columns("NR_QUANTIDADE_MATRIZ").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Lotes.Columns("CD_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("DT_FABRICACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Lotes.Columns("VL_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("VL_MINIMO_VENDA_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_ESTOQUE_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_REQUISICAO_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_PEDIDOS_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_QUANTIDADE_ORCAMENTOS_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Lotes.Columns("NR_ESTOQUE_TOTAL_LOTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Almoxarifado.Columns("CD_FILIAL_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Almoxarifado.Columns("NR_ESTOQUE_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Stops data binding from adding a column for every field in the views, so only the
            ' designer-defined columns above are shown.
            dgv_Estoque.AutoGenerateColumns = False
            dgv_Almoxarifado.AutoGenerateColumns = False
            dgv_Lotes.AutoGenerateColumns = False
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Currently only updates the status bar; DoEvents lets the "Aguarde" text paint before the
    ''' message changes to "Pronto."
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()


            frm_Principal.st_Status.Text = "Pronto."
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Consulta_Estoque_Produtos_Orcamento_Simplificado_Financeiros_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift = 0 compares the Boolean to zero, so both shortcuts work only when Shift is
            ' not held. The key codes come from the shared Variaveis settings rather than being
            ' fixed here.
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "SEL_ORCAMENTOS_ESTOQUE")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Consulta_Estoque_Produtos_Orcamento_Simplificado_Financeiros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. The flag is read before the main grid loads so that the first
    ''' CellFormatting pass paints in the right mode. The detail loads run after the main grid is
    ''' bound, because both read dgv_Estoque.CurrentRow.
    ''' </summary>
    Private Sub frm_Consulta_Estoque_Produtos_Orcamento_Simplificado_Financeiros_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            ' The company code is inserted directly into the query text; the query returns the
            ' per-company switch that CellFormatting tests.
            usaEstoqueAlmoxarifado = retornarValorConsulta(Of Boolean)($"SELECT X_USA_CONTROLE_ALMOXARIFADO FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False, False)
            Call Carrega_Grid_Itens()
            Call Get_Estoque_Almoxarifado()
            Call Get_Estoque_Lotes()
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unbinds the grid and clears the dataset before refilling it, so rows from an earlier search
    ''' do not stay on screen. The binding then uses Tables(0), which assumes Set_Data_Pesquisa
    ''' created a table under the given name.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            'Limpa DataSet '
            Ds_Pesquisa_Item.Clear()

            'Limpa Grid Itens '
            dgv_Estoque.DataSource = Nothing

            Dim SQL As String = "SELECT * FROM DBO.SEL_ORCAMENTOS_ESTOQUE WHERE CD_USUARIO = " & Codigo_Usuario

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(SQL, Ds_Pesquisa_Item, "SEL_ORCAMENTOS_ESTOQUE", Nothing)

            Bs_Pesquisa_Item.DataSource = Ds_Pesquisa_Item
            Bs_Pesquisa_Item.DataMember = Ds_Pesquisa_Item.Tables(0).TableName
            dgv_Estoque.DataSource = Bs_Pesquisa_Item

            dgv_Estoque.Focus()
            ' ClearSelection only removes the highlight; CurrentRow remains set, and the detail
            ' loads depend on it.
            dgv_Estoque.ClearSelection()

            Call Loading_Fim(False)

            SQL = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads warehouse stock for the material in the current main-grid row and shows its total in
    ''' lbl_VlSaldo_Almoxarifado. When the main grid is empty, it exits early and leaves the
    ''' previous detail rows and total unchanged.
    ''' </summary>
    Private Sub Get_Estoque_Almoxarifado()
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            If dgv_Estoque.CurrentRow Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Almoxarifado."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Ds_Estoque_Almoxarifado.Clear()

            ' CD_MATERIAL is concatenated without quotes, so the view is filtered as a numeric
            ' code.
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE (CD_MATERIAL = " & dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value & ")", Ds_Estoque_Almoxarifado, "SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO", Nothing)

            Bs_Estoque_Almoxarifado.DataSource = Ds_Estoque_Almoxarifado
            Bs_Estoque_Almoxarifado.DataMember = Ds_Estoque_Almoxarifado.Tables(0).TableName
            ' nav_Bar follows whichever detail source was bound most recently, so the order of the
            ' two detail calls decides which grid the navigator moves through.
            nav_Bar.BindingSource = Bs_Estoque_Almoxarifado
            dgv_Almoxarifado.DataSource = Bs_Estoque_Almoxarifado

            Call Loading_Fim(False)

            Dim SQL As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

            ' DataTable.Compute adds up NR_ESTOQUE over all rows. For example, rows of 5 and 3.5
            ' give 8.5. With no rows, the label is set to 0 directly instead of calling Compute.
            If dgv_Almoxarifado.RowCount > 0 Then
                lbl_VlSaldo_Almoxarifado.Text = CDbl(Ds_Estoque_Almoxarifado.Tables("SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO").Compute("Sum(NR_ESTOQUE)", ""))
            Else
                lbl_VlSaldo_Almoxarifado.Text = 0
            End If

            Call Formata_Campos()
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the warehouse load, but it reads the lots view for the current material and
    ''' shows no total. It also takes over nav_Bar when it runs last, as it does in the Shown
    ''' handler.
    ''' </summary>
    Private Sub Get_Estoque_Lotes()
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            If dgv_Estoque.CurrentRow Is Nothing Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Lotes."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Ds_Estoque_Lotes.Clear()

            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX_LOTES WHERE (CD_MATERIAL = " & dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value & ")", Ds_Estoque_Lotes, "SEL_CONSULTA_ESTOQUE_KARDEX_LOTES", Nothing)

            Bs_Estoque_Lotes.DataSource = Ds_Estoque_Lotes
            Bs_Estoque_Lotes.DataMember = Ds_Estoque_Lotes.Tables(0).TableName
            nav_Bar.BindingSource = Bs_Estoque_Lotes
            dgv_Lotes.DataSource = Bs_Estoque_Lotes

            Call Loading_Fim(False)

            Dim SQL As String = String.Empty

            frm_Principal.st_Status.Text = "Pronto."
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the configured exit key as a keystroke, with its description wrapped in braces as
    ''' SendKeys expects, so closing goes through the same KeyDown branch as pressing the key.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Lots are loaded first and warehouse stock second, so after a click nav_Bar ends up bound to
    ''' the warehouse grid. There is no Try here because both called methods catch their own errors.
    ''' </summary>
    Private Sub dgv_Estoque_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Estoque.CellClick
        Call Get_Estoque_Lotes()
        Call Get_Estoque_Almoxarifado()
    End Sub
    ''' <summary>
    ''' Runs for every main-grid cell as it is painted. With warehouse control on, it colours only
    ''' the two warehouse columns; otherwise it colours only the branch and head-office quantity
    ''' columns.
    ''' </summary>
    Private Sub dgv_Estoque_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgv_Estoque.CellFormatting
        Try
            If usaEstoqueAlmoxarifado Then
                If dgv_Estoque.Columns(e.ColumnIndex).Name = "NR_ESTOQUE_ALMOXARIFADO_FILIAL" Then
                    ' Green means the available stock covers NR_QUANTIDADE, and red means it does
                    ' not. For example, stock 10 against quantity 12 gives IndianRed, while 12
                    ' against 12 gives LightGreen because the test is >=.
                    If dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_ALMOXARIFADO_FILIAL").Value >= dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE").Value Then
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_ALMOXARIFADO_FILIAL").Style.BackColor = Color.LightGreen
                    Else
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_ALMOXARIFADO_FILIAL").Style.BackColor = Color.IndianRed
                    End If
                End If
                If dgv_Estoque.Columns(e.ColumnIndex).Name = "NR_ESTOQUE_ALMOXARIFADO_MATRIZ" Then
                    If dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_ALMOXARIFADO_MATRIZ").Value >= dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE").Value Then
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_ALMOXARIFADO_MATRIZ").Style.BackColor = Color.LightGreen
                    Else
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_ESTOQUE_ALMOXARIFADO_MATRIZ").Style.BackColor = Color.IndianRed
                    End If
                End If
            Else
                If dgv_Estoque.Columns(e.ColumnIndex).Name = "NR_QUANTIDADE_FILIAL" Then
                    If dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE_FILIAL").Value >= dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE").Value Then
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE_FILIAL").Style.BackColor = Color.LightGreen
                    Else
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE_FILIAL").Style.BackColor = Color.IndianRed
                    End If
                End If
                If dgv_Estoque.Columns(e.ColumnIndex).Name = "NR_QUANTIDADE_MATRIZ" Then
                    If dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE_MATRIZ").Value >= dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE").Value Then
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE_MATRIZ").Style.BackColor = Color.LightGreen
                    Else
                        dgv_Estoque.Rows(e.RowIndex).Cells("NR_QUANTIDADE_MATRIZ").Style.BackColor = Color.IndianRed
                    End If
                End If
            End If
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' After a key moves the current row, only the detail shown on the selected tab is reloaded.
    ''' The match is on the exact tab captions "Lotes" and "Almoxarifado", so any other caption
    ''' reloads nothing.
    ''' </summary>
    Private Sub dgv_Estoque_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Estoque.KeyUp
        Try
            If dgv_Estoque.RowCount > 0 Then
                Select Case tab_Principal.SelectedTab.Text
                    Case "Lotes"
                        Call Get_Estoque_Lotes()
                    Case "Almoxarifado"
                        Call Get_Estoque_Almoxarifado()
                End Select
            End If
        Catch eg As Exception
            Call Trata_Erros(eg.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
