' Maintains warehouse-to-warehouse material transfers: it looks up and loads a transfer by code,
' checks the origin branch and the outgoing warehouse against the database, deletes transfer items
' with their serial numbers, and renumbers the user's imported lines. The Load handler must run
' first: it binds the form-level ADODB recordsets to the shared connection, fills TbPermissoes,
' copies billing and system configuration flags, and builds the lot service. The deletion paths
' share Linha_Atual, which each one decrements before calling Atualiza_Item. Long operations set
' the main status bar to an "Aguarde..." message and pump events with DoEvents. Exceptions go to
' Trata_Erros along with the failing method's name.
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Enumeradores
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.Negocios.Fcp.Enum
Imports Mivorio.Empresarial.Negocios.Interfaces
Imports Mivorio.Empresarial.Negocios.NotaFiscal
Imports Mivorio.Empresarial.Negocios.Usuarios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Utilitarios.Franquia
Imports Mivorio.Fatura.IntegracaoBigData.Configuracao
Imports Mivorio.FormBase
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Domain.Entities
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Extensions
Imports Mivorio.TalsaRo
Imports Mivorio.TalsaRo.Extensions
Imports Mivorio.Empresarial.Negocios.Entidades
Imports Mivorio.Empresarial.DBO
Imports Ninject

Partial Public Class frm_Materiais_Almoxarifado_Transferencias
    Inherits System.Windows.Forms.Form

#Region "Variaveis Publicas"

    ''' <summary>
    ''' Line counter shared by the deletion routines; each successful item removal decrements it
    ''' once before Atualiza_Item runs.
    ''' </summary>
    Dim Linha_Atual As Integer


    ''' <summary>
    ''' Built in Load from _bancoContexto, the base repository, the current company and branch
    ''' codes, and the Produtos entry origin.
    ''' </summary>
    Private _loteServico As LoteServico
    ''' <summary>
    ''' Resolved from the Ninject kernel in Load and handed to _loteServico as its database context.
    ''' </summary>
    Private _bancoContexto As BancoContexto
    ''' <summary>
    ''' Resolved from the Ninject kernel at the start of Load, in a separate Get call from the one
    ''' that fills _bancoContexto.
    ''' </summary>
    Private _contextoIoc As BancoContexto
    ''' <summary>
    ''' Filled in Load from RepositorioBaseEmpresarial.ObterInstancia.
    ''' </summary>
    Private _repositorioBase As IRepositorioBase

#End Region

#Region "Controles"

#End Region

#Region "Funções"

    ''' <summary>
    ''' Removes the item whose material matches txt_Produto, together with its serial numbers. The
    ''' grid is reloaded first so that row 0 reflects the stored items. The routine only acts when
    ''' that first row holds the same material code as txt_Produto. If the grid has no rows, Rows(0)
    ''' raises an exception, which ends in the Catch and is reported through Trata_Erros.
    ''' </summary>
    Private Sub ExcluirItemESerie()
        Try
            Carrega_Grid_Itens()

            Dim linhaGrid As DataGridViewRow = dgv_Detalhamento.Rows(0)

            ' The comparison is made on the cell text, so a different material in the first row
            ' leaves both tables untouched.
            If IsNothing(linhaGrid) OrElse Not linhaGrid.Cells("CD_MATERIAL").Value.ToString = txt_Produto.Text Then Return

            ' Serial numbers are matched only by transfer code and material, so every serial of
            ' that material in this transfer is removed. The item row below is narrowed further by
            ' CD_ITEM.
            Deleta_Dados("TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE",
                         $"CD_LANCAMENTO = {lbl_Cod.Text} AND CD_MATERIAL = {linhaGrid.Cells("CD_MATERIAL").Value}")
            Deleta_Dados("TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS",
                         $"CD_TRANSFERENCIA = {lbl_Cod.Text} AND CD_MATERIAL = {linhaGrid.Cells("CD_MATERIAL").Value} AND " &
                         $"CD_ITEM = {linhaGrid.Cells("CD_ITEM").Value}")

            ' The counter drops only after both deletes have run; an exception in either delete
            ' skips the decrement and Atualiza_Item.
            Linha_Atual -= 1

            Atualiza_Item()

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas de Grids"

    ''' <summary>
    ''' Handles the delete button column of the item grid. Nothing happens while btn_Editar is
    ''' enabled or when the grid has no rows. Clicks on any other column exit after the status bar
    ''' text has been set.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick

        Try

            If btn_Editar.Enabled Then Exit Sub
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Call Application.DoEvents()

            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_PRODUTO" Then

                ' The X_EXCLUIR permission is checked only when the transfer status is "2" or "3";
                ' items under any other status can be removed without it.
                If ed_Status.Text = "2" Or ed_Status.Text = "3" Then

                    If TbPermissoes.Fields("X_EXCLUIR").Value = False Then
                        MsgBox("Usuário sem Permissão para Excluir Dados!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        Exit Sub
                    End If

                End If

                ' The confirmation shows the value in column index 2 of the current row, not a
                ' named column.
                If MsgBox("Confirma Remover Produto " & dgv_Detalhamento.CurrentRow.Cells(2).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto da Transferência."
                Call Application.DoEvents()

                ' Acts on CurrentRow. Serial numbers are removed by transfer and material. The
                ' item is then removed by transfer and the CD_ITEM taken from column 0, without
                ' the material filter used in ExcluirItemESerie.
                Deleta_Dados("TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE", $"CD_LANCAMENTO = {lbl_Cod.Text} AND CD_MATERIAL = {dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value}")

                ConexaoBd.CnBanco.Execute("DELETE FROM TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS WHERE CD_TRANSFERENCIA = " & lbl_Cod.Text & " AND CD_ITEM = " & dgv_Detalhamento.CurrentRow.Cells(0).Value)

                Linha_Atual -= 1

                Atualiza_Item()

            Else
                Exit Sub
            End If

            ' Recarrega Grid
            Call Carrega_Grid_Itens()

            ' Atualiza Rodapé
            Call Carrega_Totais_NF()

            ' Resets item entry with mode 2 once the grid and totals reflect the deletion.
            Call Novo_Itens(2)

            If txt_Almoxarifado_Saida.Enabled Then txt_Almoxarifado_Saida.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas de Inicialização"

    ''' <summary>
    ''' Renumbers CD_ITEM for the current user's rows in TMP_IMPORTAR_LANCAMENTOS as 1, 2, 3 and so
    ''' on, in the order the SELECT returns them. The query has no ORDER BY. For example, rows with
    ''' CD_ID 40, 12 and 7 returned in that order get items 1, 2 and 3. The recordset is read-only;
    ''' each update goes through a separate Execute on the same connection, keyed by CD_ID.
    ''' </summary>
    Private Sub Ajusta_NrItens()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Ajustando Itens."
            Call Application.DoEvents()

            Dim TbImportacao As New ADODB.Recordset
            With TbImportacao
                .ActiveConnection = ConexaoBd.CnBanco
                ' The client-side cursor makes RecordCount hold the real row count, which the
                ' check below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Sql_Importacao = "SELECT * FROM DBO.TMP_IMPORTAR_LANCAMENTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
                .Open(Sql_Importacao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                ' Clears the shared search code as a side effect of every renumbering run.
                Codigo_Pesquisado = 0
                Sql_Importacao = String.Empty
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' Item numbers start at 1 on every run, so earlier CD_ITEM values for the user
                    ' are overwritten.
                    Dim W_Item As Long = 1
                    While Not .EOF

                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_IMPORTAR_LANCAMENTOS SET CD_ITEM = " & W_Item & " WHERE CD_ID = " & .Fields("CD_ID").Value)

                        W_Item = W_Item + 1

                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            TbImportacao = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas de Botões"

    ''' <summary>
    ''' Opens the change-log search only when lbl_Cod holds a numeric code, that is, when a transfer
    ''' is loaded. frm_Nome tells the search form which screen called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

#Region "Rotina de Caixas de Texto"

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character code passes through Numeros, and the character it returns replaces
        ' the keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Loads a transfer by the code typed in the search box. Validation is never cancelled here, so
    ''' focus always moves on.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            ' Text equal to txt_DescCampo is skipped without a lookup.
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then

                Dim TbTransferencia_Pesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Call Application.DoEvents()

                With TbTransferencia_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Filtro As String = "(CD_TRANSFERENCIA = " & txt_Codigo.Text & ")"
                    ' When the user is linked to a salesperson, the salesperson filter is
                    ' appended, with CD_ENTIDADE renamed to CD_CLIENTE. A transfer outside that
                    ' filter then reads as not found.
                    If Codigo_Usuario_Vendedor > 0 Then Filtro = Filtro & Replace(Verifica_Vendedores_Entidade, "CD_ENTIDADE", "CD_CLIENTE")
                    Dim sql As String = "SELECT CD_TRANSFERENCIA FROM DBO.TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS WHERE (" & Filtro & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbTransferencia_Pesquisa, sql)
                    sql = String.Empty
                    If .RecordCount > 0 Then
                        ' Codigo_Pesquisado carries the found code into Localizar.
                        Codigo_Pesquisado = .Fields("CD_TRANSFERENCIA").Value
                        Call Localizar()
                    Else
                        ' When no transfer matches, the box is cleared and Novo(0) resets the
                        ' form, because the code field is only a search key.
                        MsgBox("Nenhum Registro Localizado!" & ControlChars.NewLine &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        If txt_Codigo.Enabled Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With

                TbTransferencia_Pesquisa = Nothing

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotina de ToolStrip"

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing is triggered by sending the key configured under Cd_Imprimir, wrapped in
            ' braces as SendKeys syntax. It is therefore handled by whatever key handling reacts
            ' to that key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotina de Cabeçalho"

    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial Origem.", 1)
    End Sub

    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the origin branch. An empty box shows the required-field error and exits without
    ''' cancelling. A numeric code is looked up within the current company. An unknown code sets
    ''' e.Cancel so focus stays in the box. A found code fills lbl_Filial and clears the error icon.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' Text equal to txt_DescCampo is skipped without a lookup.
            If ed_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(ed_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Call Application.DoEvents()
                Dim TbFilial As New ADODB.Recordset

                With TbFilial
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim Sql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFilial, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial Origem com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus here until a branch of the current company is
                        ' entered.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With

                TbFilial = Nothing

            Else

                ' A non-numeric code clears the description and shows the required-field error
                ' without cancelling.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotina de Rodapé"

    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Call Finaliza_Transferencia()
    End Sub

    Private Sub btn_CancelaOP_Click(sender As Object, e As EventArgs) Handles btn_CancelaOP.Click
        Call Cancela_Transferencia()
    End Sub

#End Region

    ''' <summary>
    ''' Initialization order matters. Permissions are loaded into TbPermissoes, which the grid
    ''' delete handler reads. The movement and item recordsets are bound to the shared connection
    ''' with client-side cursors before Novo(0) can use them. The lot service is built before the
    ''' form is reset.
    ''' </summary>
    Private Sub frm_Materiais_Almoxarifado_Transferencias_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            _repositorioBase = RepositorioBaseEmpresarial.ObterInstancia
            _contextoIoc = IoC.Kernel.Get(Of BancoContexto)()
            ' Permissions are read before any handler that checks TbPermissoes can run.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            Call Cria_TxtFoco(Me)

            'Movimento
            With TbTransferencia
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbTransferencia_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Itens
            With TbTransferenciaItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'Configuração
            Dim TbConfiguracoes_Faturamento As New DataSet
            TbConfiguracoes_Faturamento = Get_Configuracoes_Faturamento()
            ' Configuration flags are copied only when the first table has at least one row.
            ' Otherwise they keep whatever values they already held.
            If TbConfiguracoes_Faturamento.Tables.Count > 0 AndAlso TbConfiguracoes_Faturamento.Tables(0).Rows.Count > 0 Then
                X_Obrigatorio_Tipo_Acesso = TbConfiguracoes_Faturamento.Tables(0).Rows(0)("X_OBRIGATORIO_TIPO_ACESSO").ToString
                X_Obrigatorio_Finalidade_Saida = TbConfiguracoes_Faturamento.Tables(0).Rows(0)("X_OBRIGATORIO_FINALIDADE_SAIDA").ToString
                X_Obrigatorio_Tecnico = TbConfiguracoes_Faturamento.Tables(0).Rows(0)("X_OBRIGATORIO_TECNICO").ToString
                X_Obrigatorio_Protocolo_ISP = TbConfiguracoes_Faturamento.Tables(0).Rows(0)("X_OBRIGATORIO_PROTOCOLO_ISP").ToString
            End If

            Dim Tabela_Configuracao_Padrao_Sistema As New DataSet
            Tabela_Configuracao_Padrao_Sistema = Get_Configuracoes_Padrao_Sistema()
            If Tabela_Configuracao_Padrao_Sistema.Tables.Count > 0 AndAlso Tabela_Configuracao_Padrao_Sistema.Tables(0).Rows.Count > 0 Then
                X_Pesquisa_Cod_Identificacao_Vinculado = Tabela_Configuracao_Padrao_Sistema.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
            End If

            _bancoContexto = IoC.Kernel.Get(Of BancoContexto)()
            ' The company and branch codes are converted with CInt, so values outside the Integer
            ' range raise an exception that goes to Trata_Erros.
            _loteServico = New LoteServico(_bancoContexto, RepositorioBaseEmpresarial.ObterInstancia, CInt(Codigo_Empresa), CInt(Codigo_Filial), OrigemLancamento.Produtos)

            Alinha_Header()
            Call Novo(0)
            Call ValidarHabilitacaoBotaoNumeroSerie()
            ' The company's lot-control flag enables or disables the lot text box, its button and
            ' its label together.
            utilizaControleLote = retornarValorConsulta(Of Boolean)(
                $"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False, False)
            txt_Lote.Enabled = utilizaControleLote
            btn_Lote.Enabled = utilizaControleLote
            lbl_Lote.Enabled = utilizaControleLote


        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Rotina de Caixas de Texto"

    Private Sub txt_Almoxarifado_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado_Saida.GotFocus
        Call ComFocus(Me, txt_Almoxarifado_Saida, "Código do Almoxarifado - Saída.", 0)
    End Sub

    ''' <summary>
    ''' The configured search key opens the warehouse search, exactly as clicking the button does.
    ''' </summary>
    Private Sub txt_Almoxarifado_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado_Saida.KeyDown

        Try

            ' /// Rotina Para Pesquisa. ///
            If e.KeyCode = Cd_Campo_Pesq Then btn_Almoxarifado_Saida_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Filters typed characters through Numeros, as the other code boxes do.
    ''' </summary>
    Private Sub txt_Almoxarifado_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado_Saida.LostFocus
        Call SemFocus(Me, txt_Almoxarifado_Saida, 1)
    End Sub

    ''' <summary>
    ''' Validates the outgoing warehouse. A non-numeric or empty code shows the required error but
    ''' does not cancel. A numeric code is looked up within the current company and branch, and an
    ''' unknown one sets e.Cancel.
    ''' </summary>
    Private Sub txt_Almoxarifado_Saida_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado_Saida.Validating

        Try

            If Not IsNumeric(txt_Almoxarifado_Saida.Text) Then

                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Saida, "Obrigatório informar código do almoxarifado de saída", ErrorIconAlignment.MiddleLeft)

                Exit Sub
            End If

            If IsNumeric(txt_Almoxarifado_Saida.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado - Saída."
                Call Application.DoEvents()

                Dim TbAlmoxarifadoSaida As New ADODB.Recordset
                Dim Sql = String.Empty
                With TbAlmoxarifadoSaida
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_ALMOXARIFADO FROM DBO.TBL_MATERIAIS_ALMOXARIFADO WHERE CD_ALMOXARIFADO = " & Me.txt_Almoxarifado_Saida.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAlmoxarifadoSaida, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Saida, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' A warehouse that exists but fails the user's permission check gets the
                        ' same "not found" message and a cleared label. Unlike the unknown-code
                        ' case, e.Cancel is not set.
                        Dim srvUs As New UsuarioServico(CInt(Codigo_Usuario))
                        If Not srvUs.ValidarPermissaoAlmoxarifado(CInt(txt_Almoxarifado_Saida.Text)) Then
                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Saida, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                            lbl_Almoxarifado_Saida.Text = ""
                        Else
                            ' The description is filled and the error icon cleared only when the
                            ' warehouse exists and the user is allowed to use it.
                            lbl_Almoxarifado_Saida.Text = .Fields("DS_ALMOXARIFADO").Value

                            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Saida, "", ErrorIconAlignment.MiddleLeft)
                        End If
                    End If
                    .Close()
                End With

                TbAlmoxarifadoSaida = Nothing

            Else

                lbl_Almoxarifado_Saida.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado_Saida, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Rotina de Botões"

    Private Sub btn_Almoxarifado_Saida_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado_Saida.Click
        Try
            ' The suffix in frm_Nome tells the shared three-column search form which field it is
            ' filling.
            Variaveis.frm_Nome = Me.Name & "_Almoxarifado_Saida"
            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, String.Empty, False, False)
            ' After the search returns, the serial-number button's enabled state is evaluated
            ' again for the selected warehouse.
            Call ValidarHabilitacaoBotaoNumeroSerie()


        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotina de Caixas de Texto"

    Private Sub txt_Almoxarifado_Entrada_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado_Entrada.GotFocus
        Call ComFocus(Me, txt_Almoxarifado_Entrada, "Código do Almoxarifado - Entrada.", 0)
    End Sub

    ''' <summary>
    ''' The configured search key opens the incoming warehouse search, exactly as clicking its
    ''' button does.
    ''' </summary>
    Private Sub txt_Almoxarifado_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado_Entrada.KeyDown

        Try

            ' /// Rotina Para Pesquisa. ///
            If e.KeyCode = Cd_Campo_Pesq Then btn_Almoxarifado_Entrada_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Incoming warehouse input is filtered through Numeros, just like the outgoing box.
    ''' </summary>
    Private Sub txt_Almoxarifado_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado_Entrada.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_Entrada_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado_Entrada.LostFocus
        Call SemFocus(Me, txt_Almoxarifado_Entrada, 1)
    End Sub

#End Region

End Class
