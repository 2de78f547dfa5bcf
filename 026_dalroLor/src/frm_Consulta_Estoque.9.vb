' Handles the filter fields and print buttons of the stock query form. Each coded field (group,
' sub-group, brand, company, stock location) pairs a text box with a search button and a
' description label, while the free-text fields only get focus hints and a key filter. Pressing
' the configured search key in a coded box opens the matching search form, and leaving the box
' runs a Validating lookup that fills the label or keeps focus when the code is unknown. Enter in
' the product-name box reloads the selected result tab and rebinds the shared navigator to it. The
' print buttons choose a report by the selected tab, and failures go to Trata_Erros.
Imports System.ComponentModel
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum
Imports ADODB
Imports System.Reflection
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the group search form. Like the other lookup buttons, it first stores this form's name
    ''' in the shared Variaveis.frm_Nome and then calls Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Grupo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Grupo.Click
        Try
            Variaveis.frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqMateriais_Grupo, "frm_Materiais_Grupo", False, False)

        Catch ex As Exception
            ' Passes Trata_Erros the exception text, the handler name taken by reflection and the
            ' form name, so the error report says which event failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_SubGrupo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_SubGrupo.GotFocus
        ' The last argument is 1 here, as for the company box, while the brand and free-text boxes
        ' pass 0.
        Call ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub

    Private Sub txt_SubGrupo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_SubGrupo.LostFocus
        Call SemFocus(Me, txt_SubGrupo, 1)
    End Sub

    Private Sub txt_SubGrupo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Each typed character is replaced by what NumerosP returns for its character code. The
        ' brand, company and location boxes use Numeros instead, so this box filters keys
        ' differently from them.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            ' Compares the key with the configurable search key held in Variaveis.Cd_Campo_Pesq
            ' rather than a fixed key.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' Reuses the button handler, so the keyboard and the mouse open the same search
                ' form; the KeyEventArgs is passed where the handler accepts a plain EventArgs.
                btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a typed sub-group code against the database when focus leaves the box. For example,
    ''' the text "12" queries CD_SUBGRUPO = 12 limited to rows with X_ATIVO = 1. One match puts its
    ''' DS_SUBGRUPO into lbl_SubGrupo and clears the error icon. No match shows "Nenhum Registro com
    ''' este Código." and cancels validation.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            ' When the text equals Variaveis.txt_DescCampo, the handler returns before any query,
            ' so that value is neither looked up nor flagged.
            If txt_SubGrupo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' The numeric test guards the SQL text below, which the box text is concatenated into.
            ' Any non-numeric text, an empty box included, takes the Else branch instead.
            If IsNumeric(txt_SubGrupo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                ' Lets the status bar repaint with the waiting message before the query blocks the
                ' UI thread.
                Application.DoEvents() ' estabiliza o aplicativo enquanto executa os comandos abaixo

                Dim Rst As New Recordset
                Dim Strsql As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real row count. A
                    ' server-side forward-only cursor can report -1, which the zero test below
                    ' would not catch.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Strsql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text & " AND (X_ATIVO = 1)"

                    ' Abrir_RecordSet receives the handler and form names along with the recordset
                    ' and the SQL; the recordset is read right after it returns.
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Strsql)
                    Strsql = String.Empty

                    Try
                    ' Zero rows means no active sub-group has this code.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling Validating keeps focus in the box, so the user cannot leave
                        ' until the code is found or the text is changed to a non-numeric value.
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = CStr(.Fields("DS_SUBGRUPO").Value)
                        ' An empty message clears an error icon left by an earlier failed lookup.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    ' Running in Finally closes the recordset even when reading the field throws;
                    ' for example, CStr on a DBNull description raises InvalidCastException.
                    Call Fechar_Recordset(Rst)
                    End Try
                    Rst = Nothing
                End With

            Else
                ' Clears a description left from an earlier valid code, so the label never shows a
                ' name for text that no longer matches it.
                lbl_SubGrupo.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub btn_SubGrupo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_SubGrupo.Click
        Try
            Variaveis.frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Marca.GotFocus
        ' Brand box focus hint; the box takes its digits through Numeros and resolves the code in
        ' txt_Marca_Validating.
        Call ComFocus(Me, txt_Marca, "Código da Marca.", 0)
    End Sub

    Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Marca.LostFocus
        Call SemFocus(Me, txt_Marca, 1)
    End Sub

    Private Sub txt_Marca_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Marca.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Marca_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' The typed character is replaced by what Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the sub-group box, against the brand table and limited to active
    ''' rows. An unknown numeric code keeps focus, and non-numeric text clears lbl_Marca.
    ''' </summary>
    Private Sub txt_Marca_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Marca.Validating
        Try

            If txt_Marca.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Marca.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                Application.DoEvents() ' estabiliza o aplicativo enquanto executa os comandos abaixo

                Dim Rst As New Recordset
                Dim Strsql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only DS_MARCA is selected because the description is the only field this
                    ' handler reads.
                    Strsql = "SELECT DS_MARCA FROM DBO.TBL_MATERIAIS_MARCA WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Strsql)
                    Strsql = String.Empty

                    Try
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first row's description is used; the code filter is expected to
                        ' match a single brand.
                        lbl_Marca.Text = CStr(.Fields("DS_MARCA").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    Call Fechar_Recordset(Rst)
                    End Try
                    Rst = Nothing
                End With

            Else
                lbl_Marca.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Marca_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Marca.Click
        Try
            ' Unlike the other lookup buttons, the stored name gets a "_Marca" suffix, and the
            ' search opens the shared frm_PesqPadrao instead of a brand-specific search form.
            Variaveis.frm_Nome = Name & "_Marca"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Marca", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_Produto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Nome_Produto.GotFocus
        Call ComFocus(Me, txt_Nome_Produto, "Nome do Material.", 0)
    End Sub

    ''' <summary>
    ''' Enter in the product-name box runs the search for the selected tab. Each case calls that
    ''' tab's loader and points nav_Bar at the tab's BindingSource, so navigation follows the
    ''' visible grid.
    ''' </summary>
    Private Sub txt_Nome_Produto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Nome_Produto.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Tabs are matched by caption text, accents included. Renaming a tab caption stops
                ' its search from running, and a tab with no matching case does nothing on Enter.
                Select Case tab_Principal.SelectedTab.Text
                    Case "Similares"
                        ' Similares and Agregados are loaded only when the main stock grid has
                        ' rows. With an empty grid, the form switches back to the first tab
                        ' instead.
                        If dgv_Estoque.RowCount > 0 Then
                            Get_Estoque_Generico()
                            nav_Bar.BindingSource = Bs_Estoque_Generico
                        Else
                            tab_Principal.SelectedIndex = 0
                        End If
                    Case "Agregados"
                        If dgv_Estoque.RowCount > 0 Then
                            Call Get_Estoque_Agregados()
                            nav_Bar.BindingSource = Bs_Estoque_Agregado
                        Else
                            tab_Principal.SelectedIndex = 0
                        End If
                    ' Estoque has no row check because it is the search that fills dgv_Estoque in
                    ' the first place.
                    Case "Estoque"
                        Call Get_Estoque()
                        nav_Bar.BindingSource = Bs_Estoque_Filiais
                    Case "Séries"
                        Call Get_Estoque_Series()
                        nav_Bar.BindingSource = Bs_Estoque_Series
                    Case "Lotes"
                        ' From here on the navigator is rebound before the loader runs. Either
                        ' order leaves nav_Bar on the same source once the load finishes.
                        nav_Bar.BindingSource = Bs_Estoque_Lotes
                        Call Get_Estoque_Lotes()
                    Case "Localização Estoque"
                        nav_Bar.BindingSource = Bs_Localizacao_Estoque_Filial
                        Call Get_Estoque_Localizacao_Filial()

                    Case "Códigos de Identificação"
                        nav_Bar.BindingSource = Bs_Codigos_Identificacao
                        Call Get_Estoque_Codigos_Identificacao()

                    Case "Almoxarifado"
                        nav_Bar.BindingSource = Bs_Estoque_Almoxarifado
                        Call Get_Estoque_Almoxarifado()
                    Case "Tabela de Preço"
                        nav_Bar.BindingSource = Bs_Pesquisa_Tabela_Preco
                        Call Get_Tabela_Preco()
                    Case "Valor Venda/Indíce Fr. Pagto."
                        nav_Bar.BindingSource = Bs_VlVenda_Indice_FrPagto
                        Call Get_Valor_Indice_Forma_Pagamento()
                    Case "Ordens de Compra"
                        nav_Bar.BindingSource = Bs_OrdensdeCompra
                        Call Get_Ordens_Compra()
                End Select

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_Produto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress
        ' The typed character is replaced by what Letras returns for it with False as the second
        ' argument. The same filter is used by the smart-code, corridor, shelf, box and side
        ' boxes.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Nome_Produto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Nome_Produto.LostFocus
        Call SemFocus(Me, txt_Nome_Produto, 1)
    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Empresa.GotFocus
        ' Company box focus hint; the box takes its digits through Numeros and resolves the code
        ' in txt_Empresa_Validating.
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern for the company code. This query has no X_ATIVO condition, so any
    ''' company row with the code is accepted and its DS_EMPRESA shown in lbl_Empresa.
    ''' </summary>
    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents() ' estabiliza o aplicativo enquanto executa os comandos abaixo

                Dim Rst As New Recordset
                Dim Strsql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Strsql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Strsql)
                    Strsql = String.Empty
                    Try
                    If .RecordCount = 0 Then
                        ' The not-found text here names a company rather than a generic record.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first row's DS_EMPRESA is shown.
                        lbl_Empresa.Text = CStr(.Fields("DS_EMPRESA").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    Call Fechar_Recordset(Rst)
                    End Try
                    Rst = Nothing
                End With

            Else
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Empresa.Click
        Try
            Variaveis.frm_Nome = Name
            ' Opens the company search form after storing this form's name in Variaveis.frm_Nome.
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try

    End Sub

    Private Sub txt_NrCod_Inteligente_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrCod_Inteligente.GotFocus
        ' The smart-code box has no Validating lookup or search key here; it only gets a focus
        ' hint and the Letras key filter.
        Call ComFocus(Me, txt_NrCod_Inteligente, "Código Inteligente do Material.", 0)
    End Sub

    Private Sub txt_NrCod_Inteligente_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_NrCod_Inteligente.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_NrCod_Inteligente_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_NrCod_Inteligente.LostFocus
        Call SemFocus(Me, txt_NrCod_Inteligente, 1)
    End Sub

    Private Sub txt_Corredor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Corredor.GotFocus
        ' Corridor, shelf, box and side are free-text location fields. Each has only a focus hint,
        ' the Letras filter and the LostFocus call; none is checked against the database.
        Call ComFocus(Me, txt_Corredor, "Corredor do Produto.", 0)
    End Sub

    Private Sub txt_Corredor_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Corredor.LostFocus
        Call SemFocus(Me, txt_Corredor, 1)
    End Sub

    Private Sub txt_Corredor_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Corredor.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Estante_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Estante.GotFocus
        Call ComFocus(Me, txt_Estante, "Estante do Produto.", 0)
    End Sub

    Private Sub txt_Estante_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Estante.LostFocus
        Call SemFocus(Me, txt_Estante, 1)
    End Sub

    Private Sub txt_Estante_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Estante.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Box_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Box.GotFocus
        Call ComFocus(Me, txt_Box, "Box Utilizado.", 0)
    End Sub

    Private Sub txt_Box_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Box.LostFocus
        Call SemFocus(Me, txt_Box, 1)
    End Sub

    Private Sub txt_Box_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Box.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Lado_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Lado.GotFocus
        Call ComFocus(Me, txt_Lado, "Lado Utilizado.", 0)
    End Sub

    Private Sub txt_Lado_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Lado.LostFocus
        Call SemFocus(Me, txt_Lado, 1)
    End Sub

    Private Sub txt_Lado_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Lado.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Localizacao_Estoque_Cadastro.GotFocus
        ' The coded stock-location box follows the same pattern as the brand box: Numeros filter,
        ' search key, Validating lookup and search button.
        Call ComFocus(Me, txt_Localizacao_Estoque_Cadastro, "Código da Localização no Estoque.", 0)
    End Sub
    Private Sub txt_Localizacao_Estoque_Cadastro_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Localizacao_Estoque_Cadastro.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque_Cadastro, 1)
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Localizacao_Estoque_Cadastro_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Localizacao_Estoque_Cadastro_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Localizacao_Estoque_Cadastro.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up DS_LOCALIZACAO for a numeric location code. Like the company lookup, this query has
    ''' no X_ATIVO condition. A missing code keeps focus, and non-numeric text clears the label.
    ''' </summary>
    Private Sub txt_Localizacao_Estoque_Cadastro_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Localizacao_Estoque_Cadastro.Validating
        Try
            If txt_Localizacao_Estoque_Cadastro.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Localizacao_Estoque_Cadastro.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Localização Estoque."
                Application.DoEvents() ' estabiliza o aplicativo enquanto executa os comandos abaixo

                Dim Rst As New Recordset
                Dim Strsql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Strsql = "SELECT DS_LOCALIZACAO FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE WHERE CD_LOCALIZACAO = " & txt_Localizacao_Estoque_Cadastro.Text

                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, Rst, Strsql)
                    Strsql = String.Empty

                    Try
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Shows the first matching location description.
                        lbl_Localizacao_Estoque_Cadastro.Text = CStr(.Fields("DS_LOCALIZACAO").Value)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Finally
                    Call Fechar_Recordset(Rst)
                    End Try
                    Rst = Nothing
                End With

            Else
                lbl_Localizacao_Estoque_Cadastro.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Localizacao_Estoque_Cadastro, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Localizacao_Estoque_Cadastro_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Localizacao_Estoque_Cadastro.Click
        Try
            Variaveis.frm_Nome = Name
            ' Opens the stock-location search form after storing this form's name in
            ' Variaveis.frm_Nome.
            Call Centra_Pesquisa(frm_PesqMateriais_Localizacao_Estoque, "frm_Materiais_Localizacao_Estoque", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Localizacao_Estoque_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Localizacao_Estoque.GotFocus
        ' Free-text location field with only focus handling. Unlike the coded location box, it has
        ' no key filter, search key or lookup.
        Call ComFocus(Me, txt_Localizacao_Estoque, "Localização Livre no Estoque.", 0)
    End Sub

    Private Sub txt_Localizacao_Estoque_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Localizacao_Estoque.LostFocus
        Call SemFocus(Me, txt_Localizacao_Estoque, 1)
    End Sub

    ''' <summary>
    ''' Prints the stock report with True, the only call made with that argument. This handler has
    ''' no Try block, so an exception from Relatorio_Estoque leaves the click handler unhandled
    ''' here.
    ''' </summary>
    Private Sub btn_Imprimir_Selecionados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir_Selecionados.Click
        Call Relatorio_Estoque(True)
    End Sub

    ''' <summary>
    ''' Picks the report by the selected tab caption. Estoque prints the stock report with False,
    ''' Séries calls Relatorio with 0, and every other tab makes this button do nothing.
    ''' </summary>
    Private Sub btn_Imprimir_Pesquisados_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Imprimir_Pesquisados.Click
        Try
            Select Case tab_Principal.SelectedTab.Text
                Case "Estoque"
                    Call Relatorio_Estoque(False)
                Case "Séries"
                    Call Relatorio(0)
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name, Nothing)
        End Try
    End Sub

End Class
