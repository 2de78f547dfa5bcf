' Backs a WinForms screen that records material consumption against an entry of a third-party
' production order: it lists the items produced for the entry, loads branch decimal settings and
' user flags, and validates the product codes typed in. The Shown handler runs the whole setup in
' order: permissions, grid headers, configuration, recordset connections, a reset through Novo,
' then the header, the produced-items grid and totals. The recordsets TbOrdemProducao_Consumo,
' TbOrdemProducao_Total and TbPermissoes are shared across the class: connected in Shown, read
' while closing, and closed in FormClosed. Values read from the parent form
' frm_Ordem_Producao_Terceiros (branch and status) feed the queries and decide whether a record is
' located on open.
Imports Mivorio.Empresarial.BD.Conexao
Imports Mivorio.Empresarial.Design.Procedures
Imports Mivorio.Empresarial.Negocios.Funcoes
Imports Mivorio.Empresarial.Utilitarios.Funcoes
Imports Mivorio.Empresarial.Utilitarios.Procedures

Partial Public Class frm_Ordem_Producao_Terceiros_Consumo
    Inherits System.Windows.Forms.Form

#Region "Carrega Grid"

    ''' <summary>
    ''' Fills the produced-items grid for the entry number in ed_Entrada, then, if no production
    ''' item is chosen yet, copies the current grid row into the production item fields.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Produzido()

        Try
            Dim TabelaItens As New DataSet
            Dim _Dados As New BindingSource
            Dim _SQL As String

            ' The entry number is concatenated straight into the filter, so ed_Entrada must hold a
            ' numeric value for the statement to be valid.
            _SQL = "SELECT * FROM DBO.SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO " & _
                    "WHERE (CD_ENTRADA = " & ed_Entrada.Text & ") " & _
                    "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()
            Loading_Inicia(False)
            ' Set_Data_Pesquisa fills TabelaItens with a table named like the view, and that name
            ' is then used to bind it.
            Set_Data_Pesquisa(_SQL, TabelaItens, "SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", 0)

            _Dados.DataSource = TabelaItens
            _Dados.DataMember = TabelaItens.Tables("SEL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO").TableName

            dgv_Produtos_Produzido.DataSource = _Dados

            If dgv_Produtos_Produzido.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual_Produzido > 0 Then
                dgv_Produtos_Produzido.Rows.Item(0).Selected = False
                dgv_Produtos_Produzido.Rows.Item(Linha_Atual_Produzido).Selected = True
            End If

            Loading_Fim(False)

            Dim X_Descricao_Legenda As String = String.Empty

            ' The item fields are only filled while lbl_Item_Producao is blank, so a reload keeps
            ' an item the user already chose. For example, with cell 1 = 120 and cell 2 = "PECA",
            ' the label becomes "120 - PECA".
            If Trim(lbl_Item_Producao.Text) = "" Then

                If dgv_Produtos_Produzido.RowCount > 0 Then
                    ed_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells.Item(0).Value
                    lbl_Cod_Produto_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells.Item(1).Value
                    lbl_Item_Producao.Text = dgv_Produtos_Produzido.CurrentRow.Cells.Item(1).Value & " - " & dgv_Produtos_Produzido.CurrentRow.Cells.Item(2).Value
                End If

            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Limpa Header"

    ''' <summary>
    ''' Sets header alignment for the first five columns of both grids and turns off column
    ''' generation, so binding a DataSet shows only the columns defined on the grids rather than one
    ''' per field. A grid with fewer than five columns raises an exception, which is sent to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False

            dgv_Produtos_Produzido.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Produzido.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Produtos_Produzido.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Produtos_Produzido.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos_Produzido.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Produtos_Produzido.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Carregar Configurações da Filial"

    ''' <summary>
    ''' Reads the branch's decimal places for quantities and unit values, using the branch code from
    ''' the parent form and the current company, then applies the quantity setting to the quantity
    ''' columns of both grids.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim _Rst As New ADODB.Recordset
            Dim _SQL As String = ""

            With _Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            _SQL = "SELECT" & _
                    " NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO" & _
                    " FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA" & _
                    " WHERE CD_FILIAL = " & frm_Ordem_Producao_Terceiros.ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Rst, _SQL)

            _SQL = String.Empty

            ' If the row exists but a field is not numeric, the previous value of that setting is
            ' kept. The fallback of 2 applies only when no row is found.
            If _Rst.RecordCount > 0 Then

                If IsNumeric(_Rst.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) = True Then
                    Numero_Casas_Decimais_Quantidade = _Rst.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                End If

                If IsNumeric(_Rst.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) = True Then
                    Numero_Casas_Decimais_Vl_Unitario = _Rst.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                End If

            Else
                Numero_Casas_Decimais_Quantidade = 2
                Numero_Casas_Decimais_Vl_Unitario = 2
            End If

            ' The .NET "n" format with a digit count sets fixed decimals: with 3 places the format
            ' is "n3" and 1234.5 shows as 1,234.500. At zero places the grid format is left
            ' unchanged.
            If Numero_Casas_Decimais_Quantidade > 0 Then
                dgv_Detalhamento.Columns("NR_QUANTIDADE_APONTADA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            End If

            If Numero_Casas_Decimais_Quantidade > 0 Then
                dgv_Produtos_Produzido.Columns("NR_QUANTIDADE_PRODUZIDA").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
            End If

            _Rst.Close()

            _Rst = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Carrega Config Usuário"

    ''' <summary>
    ''' Reads the current user's row and stores the almoxarifado permission flag. When no row is
    ''' found, X_Permitir_Usuario_Almoxarifado keeps whatever value it already held.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim _Rst As New ADODB.Recordset
            Dim _SQL As String = ""

            With _Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            _SQL = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, _Rst, _SQL)

            _SQL = String.Empty

            If _Rst.RecordCount > 0 Then
                X_Permitir_Usuario_Almoxarifado = _Rst.Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
            End If

            _Rst.Close()

            _Rst = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Closed"

    ''' <summary>
    ''' Closes each shared recordset only if it is open, since Close on a closed ADODB recordset
    ''' raises an error, then drops the references and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Consumo_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbOrdemProducao_Consumo.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbOrdemProducao_Consumo.Close()
            End If
            TbOrdemProducao_Consumo = Nothing

            If TbOrdemProducao_Total.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbOrdemProducao_Total.Close()
            End If
            TbOrdemProducao_Total = Nothing

            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Teclas Atalho"

    ''' <summary>
    ''' Maps the shortcut keys held in the Cd_* values to the form actions; each branch requires
    ''' Shift to be up, so the same key with Shift falls through and does nothing here.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Consumo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then 'CTRL+N
                e.Handled = False

                ' Focus moves to the product field, when it is enabled, before the form is reset
                ' for a new record; the same step is repeated for cancel.
                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If

                Call Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then 'CTRL+G
                e.Handled = False
                Call Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then 'CTRL+I
                e.Handled = False
                Call Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then 'CTRL+E
                e.Handled = False
                Call Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then 'CTRL+X
                e.Handled = False
                Call Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then 'CTRL+C
                e.Handled = False

                If txt_Produto.Enabled = True Then
                    txt_Produto.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then 'CTRL+B
                e.Handled = False

                ' Shows information for the consumption table and its view.
                Informacao_Tabelas(Me, "TBL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO", "SEL_ORDEM_PRODUCAO_TERCEIROS_CONSUMO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then 'CTRL+R
                e.Handled = False

                Me.Close()

            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab together with the form.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Consumo_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Shown"

    ''' <summary>
    ''' Runs the startup sequence; the order matters because later steps read what earlier ones set.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Consumo_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            ' Permissions must load first: FormClosing reads TbPermissoes and would fail on an
            ' unfilled recordset.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            ' Headers are aligned before the branch settings, which look up grid columns by name
            ' to set their formats.
            Call Alinha_Header()

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Usuario()

            Call Cria_TxtFoco(Me)

            ' Both shared recordsets are bound to the open connection with client-side cursors
            ' before Novo and the loaders run.
            With TbOrdemProducao_Consumo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbOrdemProducao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' The linked identification flag is read here because txt_Produto_Validating uses it
            ' to decide on its second material search. If no configuration row is returned, the
            ' flag keeps its existing value.
            Dim TbConfiguracoes As New DataSet : TbConfiguracoes = Get_Configuracoes_Padrao_Sistema()
            If TbConfiguracoes.Tables.Count > 0 Then
                If TbConfiguracoes.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = TbConfiguracoes.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            ' Novo resets the form before the header, the produced items and the totals are loaded
            ' for the entry.
            Call Novo(0)

            Call Carrega_Dados_Cabecalho()

            Call Carrega_Grid_Itens_Produzido()

            Call Carrega_Totais_Itens()

            WindowState = FormWindowState.Maximized

            ' A record is located on open in two cases: when the form was opened from a
            ' registration screen with a code above zero, or when the parent order's status is 2,
            ' in which case code 1 is searched. CDbl raises an exception on a non-numeric status,
            ' and the exception goes to Trata_Erros.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
            ElseIf CDbl(frm_Ordem_Producao_Terceiros.ed_Status.Text) = 2 Then
                Codigo_Pesquisado = 1
                Call Localizar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Load"

    ''' <summary>
    ''' Sets the tab order of all controls with the AcrossFirst scheme of TabOrderManager when the
    ''' form loads.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Consumo_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim tbOrder As New nMivorio.TabOrder.TabOrderManager(Me) 'DECLARANDO OBJETO
        Try
            Dim resultScheme As nMivorio.TabOrder.TabOrderManager.TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst
            tbOrder.SetTabOrder(resultScheme)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "FormClosing"

    ''' <summary>
    ''' The unsaved-changes prompt only runs for users with alter permission, and only while
    ''' btn_Editar is disabled, which the code treats as a record being edited.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Terceiros_Consumo_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and returns at once, skipping the error
                            ' check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select
                End If

                ' Whatever was answered, closing is then cancelled if Verifica_ErrorProvider
                ' reports errors on the form, so a save that leaves validation errors keeps the
                ' form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Produto"


    Private Sub txt_Produto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is replaced by the character code Numeros returns for it, which
        ' decides which keys reach the field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed code to a material and fills its description and unit. Blank or
    ''' non-numeric input sets an error but does not cancel, so focus can still leave; a code equal
    ''' to txt_DescCampo is skipped with no check.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
            ElseIf txt_Produto.Text = txt_DescCampo Then
            ElseIf IsNumeric(txt_Produto.Text) = True Then
                ' A material already registered as the produced product for this entry and item is
                ' refused, and the field is cleared.
                If Busca_Count("TBL_ORDEM_PRODUCAO_TERCEIROS_PRODUTO_PRODUZIDO", "CD_ENTRADA = " & ed_Entrada.Text & " AND CD_MATERIAL  = " & txt_Produto.Text & " AND CD_ITEM = " & ed_Item_Producao.Text) > 0 Then
                    MsgBox("Código do Produto não pode ser Igual ao Produto Produzido.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Produto.Text = ""
                    lbl_Produto.Text = ""
                    e.Cancel = True
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                    Application.DoEvents()
                    Dim Rst As New ADODB.Recordset
                    Dim _Sql As String
                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With
                    ' The text is compared as a material code, a barcode or an identification
                    ' code. The numeric check above is needed because CD_MATERIAL is compared
                    ' unquoted. The branch filter accepts materials with no branch, or a semicolon
                    ' list containing the branch: with branch 3, the values "3", "1;3", "3;5" and
                    ' "1;3;5" match, while "13" does not.
                    _Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA" & _
                           " FROM DBO.SEL_MATERIAIS" & _
                           " WHERE (CD_MATERIAL = " & txt_Produto.Text & _
                                " OR CD_CODBARRA = '" & txt_Produto.Text & "'" & _
                                " OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "')" & _
                                " AND (CD_FILIAL_MATERIAL IS NULL" & _
                                " OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" & _
                                " OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "'" & _
                                " OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, _Sql)
                    _Sql = String.Empty

                    ' Only when the flag from the system configuration is on and the first search
                    ' found nothing, the search is repeated with extra conditions from
                    ' Get_Materiais_Codigo_Identificacao, placed inside the same parentheses as
                    ' the code conditions.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True AndAlso Rst.RecordCount = 0 Then
                        ' The recordset is closed before reuse because Abrir_RecordSet opens the
                        ' same object again.
                        If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then
                            Rst.Close()
                        End If

                        _Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA" & _
                               " FROM DBO.SEL_MATERIAIS" & _
                               " WHERE (CD_MATERIAL = " & txt_Produto.Text & _
                                    " OR CD_CODBARRA = '" & txt_Produto.Text & "'" & _
                                    " OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & _
                                      Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ")" & _
                                " AND (CD_FILIAL_MATERIAL IS NULL" & _
                                " OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "'" & _
                                " OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "'" & _
                                " OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"


                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, _Sql)
                        _Sql = String.Empty
                    End If

                    If Rst.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = Rst.Fields("DS_MATERIAL").Value
                        lbl_Unidade.Text = Rst.Fields("DS_ABREVIATURA").Value
                        ' The field is overwritten with the real material code, so a barcode or
                        ' identification code typed by the user becomes the CD_MATERIAL value, and
                        ' the integer-unit lookup below uses that code.
                        txt_Produto.Text = Rst.Fields("CD_MATERIAL").Value

                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

                        ' An empty message clears any earlier error on the field.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Rst.Close()
                    Rst = Nothing
                End If
            Else
                lbl_Produto.Text = ""
                lbl_Unidade.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's name before opening the materials search, the same shared value
    ''' Shown compares against "CHAMOU_CADASTRO".
    ''' </summary>
    Private Sub btn_Produto_Click(sender As System.Object, e As System.EventArgs) Handles btn_Produto.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            ' The integer-unit flag is computed from whatever code txt_Produto holds once
            ' Centra_Pesquisa returns.
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Produto Substituto"

    ''' <summary>
    ''' The substitute product field shares the same focus hint, focus release and key filtering as
    ''' the main product field.
    ''' </summary>
    Private Sub txt_Produto_Substituto_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Produto_Substituto.GotFocus
        Call ComFocus(Me, txt_Produto_Substituto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_Substituto_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Produto_Substituto.LostFocus
        Call SemFocus(Me, txt_Produto_Substituto, 1)
    End Sub

    Private Sub txt_Produto_Substituto_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto_Substituto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Substituto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto_Substituto.KeyDown

        Try
            ' The search key opens the substitute product search through the substitute button's
            ' click handler, passing on the key event arguments.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Substituto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
