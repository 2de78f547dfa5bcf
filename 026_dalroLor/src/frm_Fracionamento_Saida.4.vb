' Handles the output side of a fractionation record, whose rows live in
' TBL_FRACIONAMENTO_PRODUCAO_SAIDA. On Load, the form reads permissions and the company, branch,
' user, fractionation and system settings into its fields, formats the grid from the decimal
' counts, binds its recordsets to the shared connection, and calls Novo(0). On Shown, it aligns
' the grid headers and then either calls Localizar or loads the header and totals. Function keys
' dispatch to the form's actions. Closing may prompt to save, and afterwards the open recordsets
' are released.
Imports System.Reflection

Partial Public Class frm_Fracionamento_Saida
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Renumbers the output items of the fractionation typed in ed_Entrada so that CD_ITEM runs 1,
    ''' 2, 3… in its current ascending order, closing any gaps left by removed items.
    ''' </summary>
    Private Sub Atualiza_Item()


        Try
            Dim RdoAux As New ADODB.Recordset
            Dim SQL As String
            ' Long.Parse throws on empty or non-numeric text; the exception goes to Trata_Erros
            ' before any query runs, so no row changes.
            Dim Cd_Fracionamento As Long = Long.Parse(Me.ed_Entrada.Text.Trim())

            With RdoAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT * " &
                      "FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA " &
                      "WHERE (CD_FRACIONAMENTO = " & Cd_Fracionamento & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RdoAux, SQL)

                SQL = String.Empty

                ' With no rows for this fractionation there is nothing to renumber, and the
                ' recordset is just closed.
                If .RecordCount > 0 Then
                    Dim Nr_Item As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF
                        ' Each UPDATE is keyed by the CD_ITEM read into the client-side recordset,
                        ' not by the new number; the UPDATEs go through the connection, so the
                        ' recordset keeps the old values while looping. Example: items 2, 5, 9
                        ' become 1, 2, 3 in three statements.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FRACIONAMENTO_PRODUCAO_SAIDA SET CD_ITEM = " & Nr_Item & " WHERE (CD_FRACIONAMENTO = " & Cd_Fracionamento & ") AND (CD_ITEM = " & !CD_ITEM.Value & ")")
                        Nr_Item += 1
                        .MoveNext()
                    Loop
                End If

                .Close()

            End With
            RdoAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Header alignment is set by column index, so it depends on the designer's column order:
    ''' columns 0–1 centred, 2 left, 3–4 right.
    ''' </summary>
    Private Sub Alinha_Header()

        Try
            Me.dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            Me.dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Keeps the designer-defined columns when the grid is bound, so the indexes above and
            ' the named columns used in Load stay valid.
            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the company's lot and warehouse control flags into 1/0 integers for the rest of the
    ''' form.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Try
            Dim RdoAux As New ADODB.Recordset
            Dim SQL As String = ""

            With RdoAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO " &
                      "FROM DBO.TBL_EMPRESAS " &
                      "WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RdoAux, SQL)
                SQL = String.Empty

                ' There is no RecordCount check here: if Codigo_Empresa matches no row, reading
                ' the field throws, Trata_Erros runs, and both flags keep their previous values.
                If !X_USA_CONTROLE_LOTES.Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If

                If !X_USA_CONTROLE_ALMOXARIFADO.Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                .Close()

            End With
            RdoAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the branch's decimal places and default warehouse for the current company and branch.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try
            ' DoEvents lets the status text paint before the blocking query runs.
            Me.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim RdoAux As New ADODB.Recordset
            Dim SQL As String = ""

            With RdoAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO " &
                          "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                          "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RdoAux, SQL)
                SQL = String.Empty

                ' If the branch has no row, the decimal counts and default warehouse keep whatever
                ' values they already had.
                If .RecordCount > 0 Then
                    Me.NumeroCasasDecimaisQuantidade = !NR_CASAS_DECIMAIS_QUANTIDADES.Value
                    Me.NumeroCasasDecimaisValor = !NR_CASAS_DECIMAIS_VALOR_UNITARIO.Value

                    ' Both decimal counts are capped at 5; a stored 7 becomes 5, and Load then
                    ' formats the column as "n5".
                    If Me.NumeroCasasDecimaisQuantidade > 5 Then
                        Me.NumeroCasasDecimaisQuantidade = 5
                    End If

                    If Me.NumeroCasasDecimaisValor > 5 Then
                        Me.NumeroCasasDecimaisValor = 5
                    End If

                    ' The default warehouse code and description are copied together only when the
                    ' code is numeric, so a null code leaves both fields unchanged.
                    If IsNumeric(!CD_ALMOXARIFADO_PADRAO.Value) Then
                        Me.Cod_Almoxarifado_Padrao = !CD_ALMOXARIFADO_PADRAO.Value
                        Me.Ds_Almoxarifado_Padrao = !DS_ALMOXARIFADO_PADRAO.Value
                    End If
                End If

                .Close()

            End With
            RdoAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads whether this user may choose the warehouse; the progress text goes to frm_Principal's
    ''' status bar, not this form's.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim RdoAux As New ADODB.Recordset
            Dim SQL As String = ""

            With RdoAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO " &
                      "FROM DBO.TBL_USUARIOS " &
                      "WHERE CD_CODUSUARIO = " & Codigo_Usuario

                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, RdoAux, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then
                    Me.X_Permitir_Usuario_Almoxarifado = !X_PERMITIR_INFORMAR_ALMOXARIFADO.Value
                End If

                .Close()

            End With
            RdoAux = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' State 1 is ADO's open state, so only open recordsets are closed before their references are
    ''' dropped and Libera_Form runs.
    ''' </summary>
    Private Sub frm_Fracionamento_Saida_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbFracionamento_Saida.State = 1 Then TbFracionamento_Saida.Close()
            TbFracionamento_Saida = Nothing

            If TbFracionamento_Total.State = 1 Then TbFracionamento_Total.Close()
            TbFracionamento_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each shortcut fires only without Shift; e.Handled is left False, so the key is not marked as
    ''' consumed.
    ''' </summary>
    Private Sub frm_Fracionamento_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Focus goes to txt_Produto first, only if it is enabled, and then Novo(0) runs.
                If Me.txt_Produto.Enabled Then Me.txt_Produto.Focus()
                Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If Me.txt_Produto.Enabled Then Me.txt_Produto.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_FRACIONAMENTO_PRODUCAO_SAIDA", "SEL_FRACIONAMENTO_PRODUCAO_SAIDA")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Every key press on the form goes through Enter_Tab.
    ''' </summary>
    Private Sub frm_Fracionamento_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Header alignment runs before any data is loaded into the grid.
    ''' </summary>
    Private Sub frm_Fracionamento_Saida_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            Alinha_Header()

            ' When opened with "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado, the form goes
            ' straight to Localizar and skips the header, totals and maximizing.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()

            Else
                Carrega_Dados_Cabecalho()

                Carrega_Totais_Itens()

                Me.WindowState = FormWindowState.Maximized

                ' The text is compared with the number 2 through implicit conversion; in that case
                ' Codigo_Pesquisado is forced to 1 before Localizar runs.
                If frm_Fracionamento.ed_Status.Text = 2 Then
                    Codigo_Pesquisado = 1
                    Localizar()
                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: the settings loaders run before the grid formats that use the decimal
    ''' counts, and Novo(0) runs last so that it sees every loaded setting.
    ''' </summary>
    Private Sub frm_Fracionamento_Saida_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Empresa()
            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Usuario()
            Cria_TxtFoco(Me)

            ' A count of 0 leaves the designer's default format on the column.
            If Me.NumeroCasasDecimaisQuantidade > 0 Then
                Me.dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & NumeroCasasDecimaisQuantidade
            End If

            If Me.NumeroCasasDecimaisValor > 0 Then
                Me.dgv_Detalhamento.Columns("VL_CUSTO_UNITARIO").DefaultCellStyle.Format = "n" & NumeroCasasDecimaisValor
            End If

            ' Both shared recordsets get the common connection and a client cursor here, once,
            ' before any other method opens them.
            TbFracionamento_Saida.ActiveConnection = ConexaoBd.CnBanco
            TbFracionamento_Saida.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            TbFracionamento_Total.ActiveConnection = ConexaoBd.CnBanco
            TbFracionamento_Total.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Dt_Conf_Fracionamento As New DataSet
            Dt_Conf_Fracionamento = Get_Configuracoes_Fracionamento()

            ' If the settings query returns no table or no row, the three flags keep their
            ' previous values; when a row exists they are stored as strings.
            If Dt_Conf_Fracionamento.Tables.Count > 0 Then
                If Dt_Conf_Fracionamento.Tables(0).Rows.Count > 0 Then
                    Me.X_Valida_Estoque = Dt_Conf_Fracionamento.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString
                    Me.X_Altera_Custo_Unitario = Dt_Conf_Fracionamento.Tables(0).Rows(0)("X_ALTERA_CUSTO_UNITARIO").ToString
                    Me.X_Altera_Custo_Total = Dt_Conf_Fracionamento.Tables(0).Rows(0)("X_ALTERA_CUSTO_TOTAL").ToString
                End If
            End If

            Dim Dt_Conf_Padrão As New DataSet
            Dt_Conf_Padrão = Get_Configuracoes_Padrao_Sistema()

            If Dt_Conf_Padrão.Tables.Count > 0 Then
                If Dt_Conf_Padrão.Tables(0).Rows.Count > 0 Then
                    Me.X_Pesquisa_Cod_Identificacao_Vinculado = Dt_Conf_Padrão.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The save prompt and the error check run only for users whose permission row allows changes.
    ''' </summary>
    Private Sub frm_Fracionamento_Saida_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try
            If TbPermissoes!X_Alterar.Value = True Then
                ' A disabled Edit button is treated as a record still being edited. The prompt
                ' defaults to Cancel (third button).
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' Answering No while the MDI parent is closing disposes this form
                            ' directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the ErrorProvider check below.
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If

                ' After Yes or No, closing is still cancelled whenever Verifica_ErrorProvider
                ' returns True for this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

        ' Shows the product-code hint when txt_Produto gains focus.
        ComFocus(Me, Me.txt_Produto, "Código do Produto.", 0)

    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

        SemFocus(Me, Me.txt_Produto, 1)

    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress

        ' Each typed character is replaced by what Letras returns for it with the True flag.
        e.KeyChar = Letras(e.KeyChar, True)

    End Sub

End Class
