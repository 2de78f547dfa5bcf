' Loads the entry items of one fractioning record, keyed by the number in ed_Entrada, into
' dgv_Detalhamento, and can renumber their item codes. It also reads company, branch, user and
' fractioning settings into form-level fields and maps shortcut keys to the form's actions. Load
' reads the settings and sets grid formats, binds the shared recordsets to CnBanco, and ends with
' Novo(0). Shown then aligns the headers, loads the header and totals, and may call Localizar.
' FormClosing can offer to save, and FormClosed closes the shared recordsets and releases the
' form.
Imports System.Windows.Forms.Control
Imports System.Drawing.Color
Imports System.Management

Partial Public Class frm_Fracionamento_Entrada
    Inherits System.Windows.Forms.Form

#Region "Declarações"


#Region "Funções e Sub-Rotinas"

    ''' <summary>
    ''' Rebuilds the grid from a fresh DataSet on every call, filled by Set_Data_Pesquisa and bound
    ''' through a new BindingSource, so the grid always reflects the database rather than earlier
    ''' edits.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim TbSelecao As New DataSet
            Dim Rs_TbSelecao As New BindingSource


            ' CLng turns the entry number into a bare numeric literal, so "15" gives
            ' CD_FRACIONAMENTO = 15; non-numeric text raises an exception that the Catch passes to
            ' Trata_Erros.
            Dim Consulta_SQL As String = "SELECT * FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA WHERE (CD_FRACIONAMENTO = " & CLng(ed_Entrada.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(Consulta_SQL, TbSelecao, "TBL_FRACIONAMENTO_PRODUCAO_ENTRADA", 0)
            Rs_TbSelecao.DataSource = TbSelecao
            Rs_TbSelecao.DataMember = TbSelecao.Tables("TBL_FRACIONAMENTO_PRODUCAO_ENTRADA").TableName
            dgv_Detalhamento.DataSource = Rs_TbSelecao
            ' The Selected = 0 and Selected = 1 assignments convert to False and True. When
            ' Linha_Atual is positive, selection moves from the first row to that zero-based row,
            ' restoring the user's place after a reload. A Linha_Atual beyond the last row makes
            ' Rows() throw, which is handled by the Catch.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = 0
                dgv_Detalhamento.Rows(Linha_Atual).Selected = 1
            End If

            Loading_Fim(False)
            Dim Consulta_SQL_Frame As String = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM for the current entry to 1, 2, 3... in ascending order of the old codes,
    ''' so items 2, 5, 9 become 1, 2, 3. With distinct positive codes, each new number is never
    ''' above the old one and always below the codes still waiting, so no UPDATE collides with a row
    ''' not yet visited.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbSelecao As ADODB.Recordset = New ADODB.Recordset
            Dim Consulta_SQL As String

            With TbSelecao
                ' The client-side cursor loads the whole result locally. The loop therefore reads
                ' the old CD_ITEM values even while the UPDATEs below change the table, and
                ' RecordCount returns a real count.
                .ActiveConnection = CnBanco

                ' Permite que o objeto seja atualizado com registros inseridos por outros usuários.

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Consulta_SQL = "SELECT * FROM DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA WHERE (CD_FRACIONAMENTO = " & CLng(ed_Entrada.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSelecao, Consulta_SQL)
                Consulta_SQL = String.Empty

                Dim linha As Integer = 1

                If .RecordCount > 0 Then
                    .MoveFirst()
                    While Not .EOF
                        ' Each UPDATE runs directly on the connection and targets one row by its
                        ' old item code. linha is the next sequential number.
                        CnBanco.Execute("UPDATE DBO.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA SET CD_ITEM = " & linha & " WHERE (CD_FRACIONAMENTO = " & CLng(ed_Entrada.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        linha += 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            TbSelecao = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Columns 0 to 4 must already exist, or the Catch reports the error. Turning
    ''' AutoGenerateColumns off keeps later bindings, such as the SELECT * in Carrega_Grid_Itens,
    ''' from adding a column for every field.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the company's two boolean settings to the 1/0 flags Usa_Controle_por_Lote and
    ''' Usa_Controle_por_Almoxarifado.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            Dim TbSelecao As ADODB.Recordset = New ADODB.Recordset
            Dim Consulta_SQL As String = ""

            With TbSelecao
                .ActiveConnection = CnBanco

                ' Permite que o objeto seja atualizado com registros inseridos por outros usuários.

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Consulta_SQL = "SELECT X_USA_CONTROLE_LOTES, X_USA_CONTROLE_ALMOXARIFADO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSelecao, Consulta_SQL)
                Consulta_SQL = String.Empty

                ' Unlike the branch and user loaders, the fields are read without checking
                ' RecordCount. A missing company row therefore ends in Trata_Erros, and both flags
                ' keep their previous values.
                If .Fields("X_USA_CONTROLE_LOTES").Value = True Then
                    Usa_Controle_por_Lote = 1
                Else
                    Usa_Controle_por_Lote = 0
                End If

                If .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = True Then
                    Usa_Controle_por_Almoxarifado = 1
                Else
                    Usa_Controle_por_Almoxarifado = 0
                End If

                .Close()
            End With

            TbSelecao = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the branch's decimal-place settings and default warehouse into form fields. Load uses
    ''' the decimal places for the grid's number formats.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbSelecao As ADODB.Recordset = New ADODB.Recordset
            Dim Consulta_SQL As String = ""

            With TbSelecao
                .ActiveConnection = CnBanco

                ' Permite que o objeto seja atualizado com registros inseridos por outros usuários.

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Consulta_SQL = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA, NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSelecao, Consulta_SQL)
                Consulta_SQL = String.Empty

                If .RecordCount > 0 Then
                    NumeroCasasDecimaisQuantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES_ENTRADA").Value
                    NumeroCasasDecimaisValor = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA").Value

                    ' Both decimal counts are capped at 5, so a stored 7 becomes 5 and Load builds
                    ' the format "n5".
                    If NumeroCasasDecimaisQuantidade > 5 Then
                        NumeroCasasDecimaisQuantidade = 5
                    End If

                    If NumeroCasasDecimaisValor > 5 Then
                        NumeroCasasDecimaisValor = 5
                    End If

                    ' The default warehouse code and description are copied only when the code is
                    ' numeric. A null or blank code leaves the earlier values untouched.
                    If IsNumeric(.Fields("CD_ALMOXARIFADO_PADRAO").Value) Then
                        Cod_Almoxarifado_Padrao = .Fields("CD_ALMOXARIFADO_PADRAO").Value
                        Ds_Almoxarifado_Padrao = .Fields("DS_ALMOXARIFADO_PADRAO").Value
                    End If

                End If
                .Close()
            End With

            TbSelecao = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads only X_PERMITIR_INFORMAR_ALMOXARIFADO into X_Permitir_Usuario_Almoxarifado. The
    ''' progress message goes to frm_Principal's status bar, not this form's.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações do Usuário."
            Application.DoEvents()

            Dim TbSelecao As ADODB.Recordset = New ADODB.Recordset
            Dim Consulta_SQL As String = ""

            With TbSelecao
                .ActiveConnection = CnBanco

                ' Permite que o objeto seja atualizado com registros inseridos por outros usuários.

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Consulta_SQL = "SELECT X_PERMITIR_INFORMAR_ALMOXARIFADO, X_ALTERA_VALOR_REQUISICAO FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & Codigo_Usuario

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSelecao, Consulta_SQL)
                Consulta_SQL = String.Empty

                ' With no matching user row, the flag keeps whatever value it already had.
                If .RecordCount > 0 Then
                    X_Permitir_Usuario_Almoxarifado = .Fields("X_PERMITIR_INFORMAR_ALMOXARIFADO").Value

                End If
                .Close()
            End With

            TbSelecao = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' State = 1 is the ADO open state, so only open recordsets are closed before their references
    ''' are dropped. Libera_Form runs last.
    ''' </summary>
    Private Sub frm_Fracionamento_Entrada_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbFracionamento_Entrada.State = 1 Then TbFracionamento_Entrada.Close()
            TbFracionamento_Entrada = Nothing

            If TbFracionamento_Total.State = 1 Then TbFracionamento_Total.Close()
            TbFracionamento_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Fracionamento_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only when Shift is not held, since False converts to 0. Because
            ' And is not short-circuiting, both tests are evaluated every time.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Handled = 0 sets False, so the key is still passed on after the action runs.
                e.Handled = 0
                ' Focus moves to the product box before Novo runs, and the same is done below
                ' before Cancelar.
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = 0
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = 0
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = 0
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = 0
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = 0
                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = 0
                Informacao_Tabelas(Me, "TBL_FRACIONAMENTO_PRODUCAO_ENTRADA", "SEL_FRACIONAMENTO_PRODUCAO_ENTRADA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = 0
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every key press on the form is handed to Enter_Tab together with the event arguments.
    ''' </summary>
    Private Sub frm_Fracionamento_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after Load, so the settings, recordsets and the Novo(0) state are already in place.
    ''' </summary>
    Private Sub frm_Fracionamento_Entrada_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Me.WindowState = FormWindowState.Maximized

            ' When opened from a register screen with a positive code, that code is located.
            ' Otherwise, when frm_Fracionamento's status text equals 2, Codigo_Pesquisado is
            ' forced to 1 before Localizar.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
            ElseIf frm_Fracionamento.ed_Status.Text = 2 Then
                Codigo_Pesquisado = 1
                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions and settings must be read before the grid formats below are
    ''' set and before Novo(0) runs.
    ''' </summary>
    Private Sub frm_Fracionamento_Entrada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Carrega_Configuracoes_Empresa()
            Carrega_Configuracoes_Filial()
            Carrega_Configuracoes_Usuario()
            Cria_TxtFoco(Me)

            ' A count of 0 skips the assignment, so the column keeps the format it already has
            ' instead of getting "n0".
            If NumeroCasasDecimaisQuantidade > 0 Then
                dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & NumeroCasasDecimaisQuantidade
            End If

            If NumeroCasasDecimaisValor > 0 Then
                dgv_Detalhamento.Columns("VL_CUSTO_UNITARIO").DefaultCellStyle.Format = "n" & NumeroCasasDecimaisValor
            End If


            ' The two shared recordsets are only given a connection and a client-side cursor here.
            ' They are opened elsewhere and closed in FormClosed.
            With TbFracionamento_Entrada
                .ActiveConnection = CnBanco

                ' Permite que o objeto seja atualizado com registros inseridos por outros usuários.

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With


            With TbFracionamento_Total
                .ActiveConnection = CnBanco

                ' Permite que o objeto seja atualizado com registros inseridos por outros usuários.

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim _DS As New System.Data.DataSet

            _DS = Get_Configuracoes_Fracionamento()

            ' Fractioning settings are applied only when the returned DataSet has at least one
            ' table with at least one row. Otherwise the four fields keep their current values.
            If _DS.Tables.Count > 0 Then
                If _DS.Tables(0).Rows.Count > 0 Then
                    X_Valida_Estoque = _DS.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString
                    X_Altera_Custo_Unitario = _DS.Tables(0).Rows(0).Item("X_ALTERA_CUSTO_UNITARIO").ToString
                    X_Altera_Custo_Total = _DS.Tables(0).Rows(0).Item("X_ALTERA_CUSTO_TOTAL").ToString
                    sugerirCustoSaida = _DS.Tables(0).Rows(0)("X_SUGERIR_CUSTO_SAIDA")
                End If
            End If

            Dim _DSS As New System.Data.DataSet

            _DSS = Get_Configuracoes_Padrao_Sistema()

            ' The same guard applies to the system defaults, which supply only the flag for
            ' searching linked identification codes.
            If _DSS.Tables.Count > 0 Then
                If _DSS.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = _DSS.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            ' Ends Load by calling Novo(0), the same routine the Cd_Novo shortcut uses.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' The save prompt appears only for users whose X_Alterar permission is True, and only while
    ''' btn_Editar is disabled.
    ''' </summary>
    Private Sub frm_Fracionamento_Entrada_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        ' Yes calls Gravar(0). No clears frm_Principal's ErrorProvider and
                        ' disposes the form when the MDI parent is closing. Cancel keeps the form
                        ' open and skips the error check.
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = 1
                            Exit Sub
                    End Select
                End If

                ' After Yes or No, whether closing is cancelled depends on the result of
                ' Verifica_ErrorProvider for this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "txt_Produto"

    ''' <summary>
    ''' ComFocus and SemFocus receive the control with a hint text and the flags 0 and 1 when the
    ''' product box gains and loses focus.
    ''' </summary>
    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Every typed character is replaced by the result of Letras called with True, before the
        ' text box handles it.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

#End Region

#End Region

End Class
