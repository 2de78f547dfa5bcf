' Drives the item screen of a stock count: it loads user, branch and company settings, fills the
' item grid for the count number in ed_Lancamento, and keeps the counted quantity, current stock,
' difference and cost fields formatted to the configured number of quantity decimals. Load runs
' the setup and ends with Novo(0). Shown then resolves the database context, aligns headers, loads
' the header and grid, and may jump straight to Localizar. The FormClosing and FormClosed handlers
' share the module-level recordsets TbPermissoes, TbRequisicaoItens and TbRequisicao_Total, which
' Load must have configured first. Keyboard shortcuts route to the same actions as the menu.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.BD
Imports Ninject

Partial Public Class frm_Materiais_Contagem_Estoque_Itens
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

#Region "Arquivo"

    ''' <summary>
    ''' Reads the logged-in user's row from TBL_USUARIOS and sets X_Permitir_Usuario_Almoxarifado
    ''' from it. Only that one of the two selected columns is used here. If no row matches, the flag
    ''' keeps whatever value it already had.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Try

            ' The status text is written to the main window, not to this form's st_Status, because
            ' this runs during Load before the form is shown.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            ' DoEvents lets the status bar repaint before the blocking database call.
            System.Windows.Forms.Application.DoEvents()

            Dim Tabela As New ADODB.Recordset
            Dim TbConfiguracoes As ADODB.Recordset
            Dim SQL As String
            SQL = String.Empty

            ' Tabela and TbConfiguracoes refer to the same Recordset object, so opening Tabela
            ' below fills TbConfiguracoes. A client-side cursor is needed for RecordCount to
            ' return a real count rather than -1.
            TbConfiguracoes = Tabela
            With TbConfiguracoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Variaveis.Codigo_Usuario

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)
            SQL = String.Empty

            If TbConfiguracoes.RecordCount > 0 Then
                X_Permitir_Usuario_Almoxarifado = TbConfiguracoes.Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value
            End If

            TbConfiguracoes.Close()

            Tabela = Nothing
            TbConfiguracoes = Nothing

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces any non-numeric field with 0 so the CDbl calls below cannot fail. It then reformats
    ''' stock and counted quantity to Numero_Casas_Decimais_Quantidade decimals and recomputes the
    ''' difference. The difference is counted minus current stock. For example, a count of 12.5
    ''' against stock of 10 with 2 decimals gives 2.5, shown as 2.50 with the current culture's
    ''' separators.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If Not IsNumeric(txt_NrQuantidade_Contagem.Text) Then txt_NrQuantidade_Contagem.Text = 0
            If Not IsNumeric(ed_NrEstoque_Atual.Text) Then ed_NrEstoque_Atual.Text = 0
            If Not IsNumeric(ed_NrQuantidade.Text) Then ed_NrQuantidade.Text = 0
            If Not IsNumeric(txt_VlCusto.Text) Then txt_VlCusto.Text = 0
            If Not IsNumeric(Nr_Fator_Conversao) Then Nr_Fator_Conversao = 0

            ' Only 0 through 7 decimals are handled. Any other value leaves the two fields as they
            ' are, apart from the 0 substitution above.
            Select Case Numero_Casas_Decimais_Quantidade
                Case Is = 0
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#0")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#0")
                Case Is = 1
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#,#0.0")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#,#0.0")
                Case Is = 2
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#,##0.00")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#,##0.00")
                Case Is = 3
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#,###0.000")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#,###0.000")
                Case Is = 4
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#,####0.0000")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#,####0.0000")
                Case Is = 5
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#,#####0.00000")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#,#####0.00000")
                Case Is = 6
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#,######0.000000")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#,######0.000000")
                Case Is = 7
                    ed_NrEstoque_Atual.Text = Format(CDbl(ed_NrEstoque_Atual.Text), "#,#######0.0000000")
                    txt_NrQuantidade_Contagem.Text = Format(CDbl(txt_NrQuantidade_Contagem.Text), "#,#######0.0000000")
            End Select

            ' Cost is always shown with five decimals, whatever the quantity setting.
            txt_VlCusto.Text = Format(CDbl(txt_VlCusto.Text), "#,#####0.00000")
            ' The subtraction uses the texts already rounded above, so the difference matches what
            ' the user sees rather than the unrounded inputs.
            ed_NrQuantidade.Text = CDbl(txt_NrQuantidade_Contagem.Text) - CDbl(ed_NrEstoque_Atual.Text)

            ' Same decimal rule as above, applied to the freshly computed difference so all three
            ' quantity fields share one precision.
            Select Case Numero_Casas_Decimais_Quantidade
                Case Is = 0
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#0")
                Case Is = 1
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#,#0.0")
                Case Is = 2
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#,##0.00")
                Case Is = 3
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#,###0.000")
                Case Is = 4
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#,####0.0000")
                Case Is = 5
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#,#####0.00000")
                Case Is = 6
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#,######0.000000")
                Case Is = 7
                    ed_NrQuantidade.Text = Format(CDbl(ed_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills dgv_Detalhamento from SEL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS for the count number,
    ''' ordered by CD_ITEM. It then restores the previously selected row and reformats the edit
    ''' fields. Val turns a blank or non-numeric count number into 0.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim DATASET As DataSet = New DataSet
            Dim SOURCE As BindingSource = New BindingSource

            Dim SQL As String
            SQL = "SELECT * FROM DBO.SEL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE (CD_LANCAMENTO = " & Val(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(SQL, DATASET, "SEL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", 0)

            ' Binding through a BindingSource named after the table lets the grid follow the
            ' DataSet table that Set_Data_Pesquisa filled under that name.
            SOURCE.DataSource = DATASET
            SOURCE.DataMember = DATASET.Tables("SEL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS").TableName
            dgv_Detalhamento.DataSource = SOURCE
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf dgv_Detalhamento.RowCount > 1 And Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Loading_Fim(False)

            ' Called after binding so the edit fields are normalised even when the grid comes back
            ' empty.
            Call Formata_Campos()

            SQL = String.Empty
            st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the count's items so CD_ITEM runs 1, 2, 3… in their current order, closing gaps.
    ''' For example, items 2, 5, 9 become 1, 2, 3. Rows are read in ascending CD_ITEM order, so with
    ''' distinct positive numbers each new number is never greater than the old one. A row therefore
    ''' never takes a number still held by a row not yet processed.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim Tabela As New ADODB.Recordset
            Dim TbAtualiza As ADODB.Recordset
            Dim SQL As String
            Dim X As Int32

            TbAtualiza = Tabela
            With TbAtualiza
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT * FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS WHERE (CD_LANCAMENTO = " & Val(ed_Lancamento.Text) & ") ORDER BY CD_ITEM"

            ' The client-side recordset keeps the originally read CD_ITEM values, so the UPDATEs
            ' issued through the connection inside the loop do not shift the rows being iterated.
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL)
            SQL = String.Empty

            If TbAtualiza.RecordCount > 0 Then
                X = 1
                TbAtualiza.MoveFirst()
                Do While Not TbAtualiza.EOF
                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS SET CD_ITEM = " & X & " WHERE (CD_LANCAMENTO = " & Val(ed_Lancamento.Text) & ") AND (CD_ITEM = " & TbAtualiza.Fields("CD_ITEM").Value & ")")
                    X = X + 1
                    TbAtualiza.MoveNext()
                Loop
            End If

            TbAtualiza.Close()
            Tabela = Nothing
            TbAtualiza = Nothing

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


#End Region

#Region "Funções"


    ''' <summary>
    ''' Looks up columns by data field name, so the grid must already contain these columns. A
    ''' missing name throws, and the lines after it, including the AutoGenerateColumns setting, are
    ''' skipped.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_UNIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE_CONTAGEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_ESTOQUE_ATUAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_CUSTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("NR_QUANTIDADE_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Menu"


#End Region

#Region "Formulário"

    Private Sub frm_Contagem_Estoque_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' State 1 is ADO's adStateOpen. Closing only open recordsets avoids the error ADO
            ' raises when Close is called on a closed one.
            If TbRequisicaoItens.State = 1 Then TbRequisicaoItens.Close()
            TbRequisicaoItens = Nothing
            If TbRequisicao_Total.State = 1 Then TbRequisicao_Total.Close()
            TbRequisicao_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Runs last, after the module-level recordsets have been released.
            Call Libera_Form(Me)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the configured shortcut keys to form actions. Each shortcut only fires when Shift is
    ''' not held. e.Handled is left False, so the key still reaches other handlers.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Produto.Enabled Then txt_Produto.Focus()
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the product field before Cancelar runs, and only when the field
                ' is enabled, since focusing a disabled control has no effect.
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", "SEL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contagem_Estoque_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form, which needs KeyPreview for keys
            ' typed in child controls.
            Enter_Tab(Me, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contagem_Estoque_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' The database context is resolved on Shown, not Load, so it is available to Localizar
            ' and the loaders below.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()

            ' When another screen opened this form with a code to find, Localizar runs and the
            ' method exits early. In that case header alignment, grid loading and maximising are
            ' skipped.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            ' Reads the status from the parent count form. A non-numeric status text makes CDbl
            ' throw, and the error goes to Trata_Erros. Status 2 opens the first record by setting
            ' Codigo_Pesquisado to 1 before Localizar.
            If CDbl(frm_Materiais_Contagem_Estoque.ed_Status.Text) = 2 Then
                Variaveis.Codigo_Pesquisado = 1
                Call Localizar()
            End If

            Me.WindowState = Windows.Forms.FormWindowState.Maximized

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters. Permissions are loaded into TbPermissoes first, because FormClosing reads
    ''' its X_Alterar field. The two shared recordsets get their connection and client cursor here,
    ''' before any code opens them. Novo(0) runs last, once all settings are in place.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_Itens_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Empresa()
            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Usuario()
            Call Configura_Campos(Me)
            Call Cria_TxtFoco(Me)

            TbRequisicaoItens.ActiveConnection = ConexaoBd.CnBanco
            TbRequisicaoItens.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbRequisicao_Total.ActiveConnection = ConexaoBd.CnBanco
            TbRequisicao_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Call Carrega_Configuracoes_Filial()
            Call Carrega_Configuracoes_Empresa()

            Dim Sql As New DataSet

            Sql = Get_Configuracoes_Padrao_Sistema()

            ' Both the table and row checks are needed, because an empty result would otherwise
            ' fail on Rows(0). Without a row, X_Pesquisa_Cod_Identificacao_Vinculado keeps its
            ' previous value.
            If Sql.Tables.Count > 0 Then
                If Sql.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = Sql.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            Call Novo(0)

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Only users with alter permission are prompted. A disabled Editar button is taken to mean a
    ''' record is being edited. Cancel keeps the form open. Yes saves, and keeps the form open if
    ''' Salvar is still enabled afterwards, which is treated as a failed save. No discards the
    ''' pending error marks.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_Itens_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + _
                                       MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user chooses not to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' This assignment runs on both the Yes and No paths and overrides any earlier
                ' e.Cancel value. Closing is then blocked whenever Verifica_ErrorProvider reports
                ' errors still set on this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Controles"

#Region "TextBox"

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it, which is how the
        ' product field filters or converts input.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown

        Try
            ' The configured search key opens the same product lookup as clicking the product
            ' button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Produto_Click(sender, e)
        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub


#End Region


#End Region

End Class
