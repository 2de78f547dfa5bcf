' Looks up issued invoices by document number or by access key, lists them in a grid, and lets the
' user confirm either their printing or their delivery, stamping the user code and server date and
' time on each record. Load reads the user's permissions and the operation mode from the user
' settings, and Shown enforces that mode on the operation combo box. A search from the keyboard, a
' button or the lookup form runs Carrega_Grid, which fills Ds_Nota_Fiscal and binds it to the grid
' and the navigator through Bs_Nota_Fiscal. Entregar_NF then checks each checked row's status
' against the chosen operation, updates each row in the table that matches its origin, and empties
' the dataset. Relatorio prints the current row.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports ADODB

Public Class frm_Confirmacao_Entrega_Notas_Fiscais
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load and closed in FormClosed if it is still open.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Holds a single table named "DBO.SEL_NOTAS_FATURAMENTO" for both invoice origins.
    ''' Carrega_Grid refills it and Entregar_NF clears it.
    ''' </summary>
    Dim Ds_Nota_Fiscal As New DataSet
    Dim Bs_Nota_Fiscal As New BindingSource
    Dim Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' Operation mode read from the user settings. 1 and 2 lock the combo box on that operation, 3
    ''' lets the user choose, and 0 or below makes Shown close the form.
    ''' </summary>
    Dim Nr_Operacao_Entrega As Integer

    ''' <summary>
    ''' Takes button and navigator icons by fixed position from the main form's shared image list,
    ''' so reordering that list changes these icons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the permission row for this form and the current user. When include, delete and alter
    ''' are all False, it marks the title read-only. No value is assigned to the return, so callers
    ''' get the Byte default of 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Ds_Sql As String = ""

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The filter uses the form's Name, so renaming the form changes which permission
                ' row is matched.
                Ds_Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Ds_Sql)
                Ds_Sql = String.Empty

                If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    'SE TODAS OPÇÕES FOREM FALSAS
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Accepts only a non-empty run of the characters 0 to 9. For example, "12345" gives True,
    ''' while "12a" and "" give False. No sign, space or separator is allowed.
    ''' </summary>
    Private Function Somente_Digitos(ByVal Texto As String) As Boolean
        If String.IsNullOrEmpty(Texto) Then Return False
        For Each Caractere As Char In Texto
            If Caractere < "0"c OrElse Caractere > "9"c Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Loads the invoices that match the text box into the grid. Input that is not all digits exits
    ''' silently and leaves the grid as it was.
    ''' </summary>
    Private Sub Carrega_Grid()
        Try
            Dim Nr_Documento As String = Trim(txt_NrDocumento.Text)
            ' This check runs before the text is concatenated into the SQL below, so only digits
            ' can reach the query text.
            If Not Somente_Digitos(Nr_Documento) Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos."
            Application.DoEvents()

            Dim Ds_Sql As String = ""
            Call Loading_Inicia(False)

            ' The dataset is cleared before the query so the grid shows only this search's
            ' results.
            Ds_Nota_Fiscal.Clear()

            'Entregar Nota Faturamento
            If Len(Nr_Documento) >= 9 Then
                ' Each row starts with X_GERAR = 1, so all found notes are checked. The CASE tests
                ' delivery before printing, so a note with both user codes set shows ENTREGUE. A
                ' code of 0 counts as confirmed, and NULL falls through to NÃO CONFIRMADO.
                Ds_Sql = "SELECT CD_LANCAMENTO,            CD_CLIENTE AS CD_ENTIDADE, DS_CLIENTE AS DS_ENTIDADE, 'NFV' AS DS_ORIGEM, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL, 1 AS X_GERAR, CASE WHEN CD_USUARIO_CONFIRMOU_ENTREGA >= 0 THEN 'ENTREGUE' WHEN CD_USUARIO_CONFIRMOU_IMPRESSAO >= 0 THEN 'IMPRESSO' ELSE 'NÃO CONFIRMADO' END AS DS_SITUACAO_ENTREGA FROM DBO.SEL_NOTAS_FATURAMENTO_PESQUISA_SIMPLIFICADA WHERE CD_STATUS = 2 AND NR_CHAVE_NFE = '" & Nr_Documento & "' " _
                           & "UNION SELECT CD_NOTA AS CD_LANCAMENTO, CD_ENTIDADE,               DS_ENTIDADE,               'NFO' AS DS_ORIGEM, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL, 1 AS X_GERAR, CASE WHEN CD_USUARIO_CONFIRMOU_ENTREGA >= 0 THEN 'ENTREGUE' WHEN CD_USUARIO_CONFIRMOU_IMPRESSAO >= 0 THEN 'IMPRESSO' ELSE 'NÃO CONFIRMADO' END AS DS_SITUACAO_ENTREGA FROM DBO.SEL_NOTAS_EMITIDAS_PESQUISA_SIMPLIFICADA    WHERE CD_STATUS = 2 AND NR_CHAVE_NFE = '" & Nr_Documento & "'"
            Else
                Ds_Sql = "SELECT CD_LANCAMENTO,            CD_CLIENTE AS CD_ENTIDADE, DS_CLIENTE AS DS_ENTIDADE, 'NFV' AS DS_ORIGEM, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL, 1 AS X_GERAR, CASE WHEN CD_USUARIO_CONFIRMOU_ENTREGA >= 0 THEN 'ENTREGUE' WHEN CD_USUARIO_CONFIRMOU_IMPRESSAO >= 0 THEN 'IMPRESSO' ELSE 'NÃO CONFIRMADO' END AS DS_SITUACAO_ENTREGA FROM DBO.SEL_NOTAS_FATURAMENTO_PESQUISA_SIMPLIFICADA WHERE CD_STATUS = 2 AND NR_DOCUMENTO = " & Nr_Documento & " " _
                           & "UNION SELECT CD_NOTA AS CD_LANCAMENTO, CD_ENTIDADE,               DS_ENTIDADE,               'NFO' AS DS_ORIGEM, DT_EMISSAO, NR_DOCUMENTO, VL_TOTAL, 1 AS X_GERAR, CASE WHEN CD_USUARIO_CONFIRMOU_ENTREGA >= 0 THEN 'ENTREGUE' WHEN CD_USUARIO_CONFIRMOU_IMPRESSAO >= 0 THEN 'IMPRESSO' ELSE 'NÃO CONFIRMADO' END AS DS_SITUACAO_ENTREGA FROM DBO.SEL_NOTAS_EMITIDAS_PESQUISA_SIMPLIFICADA    WHERE CD_STATUS = 2 AND NR_DOCUMENTO = " & Nr_Documento
            End If

            ' The table name given here must match the one read on the next lines and in
            ' Entregar_NF.Compute, because the binding and the count look it up by that name.
            Call Set_Data_Pesquisa(Ds_Sql, Ds_Nota_Fiscal, "DBO.SEL_NOTAS_FATURAMENTO", 0)

            Bs_Nota_Fiscal.DataSource = Ds_Nota_Fiscal
            Bs_Nota_Fiscal.DataMember = Ds_Nota_Fiscal.Tables("DBO.SEL_NOTAS_FATURAMENTO").TableName
            nav_Bar.BindingSource = Bs_Nota_Fiscal

            dgv_Nota_Fiscal.DataSource = Bs_Nota_Fiscal

            Call Loading_Fim(False)
            ' Focus returns to the search box with its text selected, so a scanned or typed number
            ' replaces the previous one.
            If txt_NrDocumento.Enabled Then txt_NrDocumento.Focus()
            txt_NrDocumento.SelectAll()

            Ds_Sql = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Confirms printing (combo index 1) or delivery (index 2) for every checked row. It first
    ''' checks each checked row's status and stops at the first row that conflicts, so nothing is
    ''' written unless all checked rows pass. It then asks the user to confirm, requires at least
    ''' one checked row, and updates each row in its source table.
    ''' </summary>
    Public Sub Entregar_NF()
        Try
            If dgv_Nota_Fiscal.RowCount <= 0 Then
                Exit Sub
            End If

            ' Any index other than 0, 1 or 2 skips validation. The update loop below writes the
            ' delivery columns for any index other than 1.
            Select Case cmb_Operacao.SelectedIndex
                Case 0 'SELECIONE
                    MsgBox("SELECIONE UMA OPERAÇÃO! IMPRESSÃO / ENTREGA", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                Case 1 'SO PODE SER FEITA INDICAÇÃO SE ESTIVER EM REFERENTE INDICADO
                    ' Printing can be confirmed only from NÃO CONFIRMADO. The status is read from
                    ' each checked row.
                    dgv_Nota_Fiscal.EndEdit()
                    For Each Linha_Grid As DataGridViewRow In dgv_Nota_Fiscal.Rows
                        ' A NULL X_GERAR is treated as unchecked. Rows that are unchecked are
                        ' never validated or updated.
                        If Not IsDBNull(Linha_Grid.Cells("X_GERAR").Value) AndAlso Linha_Grid.Cells("X_GERAR").Value = 1 Then
                            Select Case Linha_Grid.Cells("DS_SITUACAO_ENTREGA").Value
                                Case "ENTREGUE"
                                    MsgBox("DOCUMENTO JÁ FOI ENTREGUE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                Case "IMPRESSO"
                                    MsgBox("DOCUMENTO JÁ FOI IMPRESSO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                            End Select
                        End If
                    Next
                ' Delivery needs a prior print confirmation. A row showing IMPRESSO passes and any
                ' other status stops the whole batch, while values not listed, such as IMPRESSO,
                ' fall through the Select.
                Case 2 'SO PODE SER FEITA EFETIVAÇÃO SE ESTIVER EM INDICADO
                    dgv_Nota_Fiscal.EndEdit()
                    For Each Linha_Grid As DataGridViewRow In dgv_Nota_Fiscal.Rows
                        If Not IsDBNull(Linha_Grid.Cells("X_GERAR").Value) AndAlso Linha_Grid.Cells("X_GERAR").Value = 1 Then
                            Select Case Linha_Grid.Cells("DS_SITUACAO_ENTREGA").Value
                                Case "NÃO CONFIRMADO"
                                    MsgBox("DOCUMENTO SEM CONFIRMAÇÃO DE IMPRESSÃO!" & vbNewLine & "PROCESSO NÃO PODE SER REALIZADO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                                Case "ENTREGUE"
                                    MsgBox("DOCUMENTO JÁ FOI ENTREGUE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub
                            End Select
                        End If
                    Next
            End Select

            If MsgBox("Confirmar Entrega da Nota Fiscal?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            Dim Dt_Builder As OleDbCommandBuilder

            dgv_Nota_Fiscal.EndEdit()

            Dt_Builder = New OleDbCommandBuilder(Dt_Adapter)

            'Pega Apenas as Linhas que Foram Modificadas na Tabela
            Ds_Nota_Fiscal.Tables(0).GetChanges()
            ' AcceptChanges marks the grid edits as the table's current values, so Compute below
            ' sees the X_GERAR checkboxes as the user left them.
            Ds_Nota_Fiscal.Tables(0).AcceptChanges()

            Dim Existe_Linhas_Check As Boolean = False

            Existe_Linhas_Check = False
            ' Pega a Quantidade de Registros Aptos a serem Gerados
            If Ds_Nota_Fiscal.Tables("DBO.SEL_NOTAS_FATURAMENTO").Compute("Count(CD_LANCAMENTO)", "X_GERAR = 1") > 0 Then
                Existe_Linhas_Check = True
            End If

            If Existe_Linhas_Check = False Then
                MsgBox("Nenhuma Nota Fiscal foi Selecionada para Entrega.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Dim Dt_Inicio As String

            Dt_Inicio = ""

            If Not IsDate(Dt_Inicio) Then
                ' The confirmation date comes from the database server through
                ' Busca_DataHora_Servidor, not from the client clock.
                Dt_Inicio = Busca_DataHora_Servidor(1)
            End If

            ' Upper bound for a zero-based loop. With 3 grid rows it runs 0 to 2.
            Dim Nr_Linhas As Integer = dgv_Nota_Fiscal.RowCount - 1

            For Linha As Integer = 0 To Nr_Linhas
                'NOTA NÃO ESTIVER EM BRANCO
                If Not IsDBNull(dgv_Nota_Fiscal.Rows(Linha).Cells("X_GERAR").Value) Then
                    'SOMENTE NOTAS MARCADAS PARA GERAÇÃO
                    If dgv_Nota_Fiscal.Rows(Linha).Cells("X_GERAR").Value = 1 Then

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Entrega NF."
                        Application.DoEvents()

                        ' DS_ORIGEM, set as a constant in the query, chooses the table. NFV
                        ' updates TBL_NOTAS_FATURAMENTO by CD_LANCAMENTO, and NFO updates
                        ' TBL_NOTAS_EMITIDAS by CD_NOTA, which the query aliased as CD_LANCAMENTO.
                        ' Rows with any other origin are skipped.
                        Select Case dgv_Nota_Fiscal.Rows(Linha).Cells("DS_ORIGEM").Value
                            Case "NFV"
                                If cmb_Operacao.SelectedIndex = 1 Then
                                    ' Stores only the date part, formatted as yyyy-MM-dd with
                                    ' style 102. The time column is filled separately from the
                                    ' server's GETDATE.
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_USUARIO_CONFIRMOU_IMPRESSAO = " & Codigo_Usuario & ", DT_CONFIRMOU_IMPRESSAO = CONVERT(DATETIME, '" & Format(CDate(Dt_Inicio), "yyyy-MM-dd") & "', 102), HR_CONFIRMOU_IMPRESSAO = (SELECT CONVERT(TIME, GETDATE())) WHERE CD_LANCAMENTO = " & dgv_Nota_Fiscal.Rows(Linha).Cells("CD_LANCAMENTO").Value)
                                Else
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_USUARIO_CONFIRMOU_ENTREGA = " & Codigo_Usuario & ", DT_CONFIRMOU_ENTREGA = CONVERT(DATETIME, '" & Format(CDate(Dt_Inicio), "yyyy-MM-dd") & "', 102), HR_CONFIRMOU_ENTREGA = (SELECT CONVERT(TIME, GETDATE())) WHERE CD_LANCAMENTO = " & dgv_Nota_Fiscal.Rows(Linha).Cells("CD_LANCAMENTO").Value)
                                End If
                                ' Called after each row's update with a filter that selects the
                                ' same record, so it runs once per updated note.
                                GravarMD5(String.Format("CD_LANCAMENTO = {0}", dgv_Nota_Fiscal.Rows(Linha).Cells("CD_LANCAMENTO").Value), "TBL_NOTAS_FATURAMENTO", "")
                            Case "NFO"
                                If cmb_Operacao.SelectedIndex = 1 Then
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_USUARIO_CONFIRMOU_IMPRESSAO = " & Codigo_Usuario & ", DT_CONFIRMOU_IMPRESSAO = CONVERT(DATETIME, '" & Format(CDate(Dt_Inicio), "yyyy-MM-dd") & "', 102), HR_CONFIRMOU_IMPRESSAO = (SELECT CONVERT(TIME, GETDATE())) WHERE CD_NOTA = " & dgv_Nota_Fiscal.Rows(Linha).Cells("CD_LANCAMENTO").Value)
                                Else
                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET CD_USUARIO_CONFIRMOU_ENTREGA = " & Codigo_Usuario & ", DT_CONFIRMOU_ENTREGA = CONVERT(DATETIME, '" & Format(CDate(Dt_Inicio), "yyyy-MM-dd") & "', 102), HR_CONFIRMOU_ENTREGA = (SELECT CONVERT(TIME, GETDATE())) WHERE CD_NOTA = " & dgv_Nota_Fiscal.Rows(Linha).Cells("CD_LANCAMENTO").Value)
                                End If
                                ' Same per-row call as for NFV, but keyed on CD_NOTA in
                                ' TBL_NOTAS_EMITIDAS.
                                GravarMD5(String.Format("CD_NOTA = {0}", dgv_Nota_Fiscal.Rows(Linha).Cells("CD_LANCAMENTO").Value), "TBL_NOTAS_EMITIDAS", "")
                        End Select
                    End If
                End If
            Next

            ' Clearing the dataset empties the grid, so the updated statuses appear only after a
            ' new search.
            Ds_Nota_Fiscal.Clear()

            frm_Principal.st_Status.Text = "Pronto."

            MsgBox("ENTREGA DA NOTA FISCAL REALIZADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            If txt_NrDocumento.Enabled Then txt_NrDocumento.Focus()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs during Load, before any data is bound, so it relies on the grid's designer columns with
    ''' these exact names. A missing column makes the lookup return Nothing and the error goes to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Nota_Fiscal.Columns("DS_SITUACAO_ENTREGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota_Fiscal.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota_Fiscal.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota_Fiscal.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Nota_Fiscal.Columns("X_GERAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Nota_Fiscal.Columns("VL_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With automatic generation off, the query's columns appear only through the designer
            ' columns already defined on the grid.
            dgv_Nota_Fiscal.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only shows a status message and then resets it. It is called from Shown and from the clear
    ''' button.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the confirmation report for the grid's current row, not for the checked rows.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If dgv_Nota_Fiscal.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Relatório."
            Application.DoEvents()

            ' frm_Chamou tells the print settings form, opened next, which form called it.
            frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Rows with origin NFO always use the issued-notes report. Otherwise the form's Tag
            ' picks the report: 0 for billing and 1 for issued notes. Any other Tag prints
            ' nothing.
            Select Case If(dgv_Nota_Fiscal.CurrentRow.Cells("DS_ORIGEM").Value = "NFO", 1, Me.Tag)
                Case 0
                    Ds_Formula_Relatorio = "{SEL_NOTAS_FATURAMENTO.CD_LANCAMENTO} = " & dgv_Nota_Fiscal.CurrentRow.Cells("CD_LANCAMENTO").Value
                    Call Centra_Relatorio("rel_Notas_Faturamento_Confirmacao_Conferencia.lay", "CONFIRMAÇÃO CONFERÊNCIA DE NOTA FISCAL.", "Relatório de Confirmação de Nota Fiscal", Nothing, "", 0)
                Case 1
                    Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS.CD_NOTA} = " & dgv_Nota_Fiscal.CurrentRow.Cells("CD_LANCAMENTO").Value
                    Call Centra_Relatorio("rel_Notas_Emitidas_Confirmacao_Conferencia.lay", "CONFIRMAÇÃO CONFERÊNCIA DE NOTA FISCAL.", "Relatório de Confirmação de Nota Fiscal", Nothing, "", 0)
            End Select

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Confirmacao_Entrega_Notas_Fiscais_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing an ADO recordset that is not open raises an error, so the state is checked
        ' first.
        If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
            TbPermissoes.Close()
        End If
        TbPermissoes = Nothing

        Call Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' Routes the configured function keys, each pressed without Shift, to search, table info,
    ''' print and close. The buttons send these same keys, so clicks and shortcuts go through one
    ''' path.
    ''' </summary>
    Private Sub frm_Confirmacao_Entrega_Notas_Fiscais_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Call Carrega_Grid()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TMP_NOTAS_FATURAMENTO_ITENS_CONTROLE_ENTREGA", "")
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Confirmacao_Entrega_Notas_Fiscais_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try

            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Confirmacao_Entrega_Notas_Fiscais_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, nav_Bar)
            Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)

            Dim Ds_Configuracoes_Usuario As New DataSet
            ' Only the first row of the first table is read. If there is no table or no row,
            ' Nr_Operacao_Entrega stays 0 and Shown closes the form.
            Ds_Configuracoes_Usuario = Get_Configuracoes_Usuario()

            If Ds_Configuracoes_Usuario.Tables.Count > 0 Then
                If Ds_Configuracoes_Usuario.Tables(0).Rows.Count > 0 Then
                    ' The setting is read as text and converted implicitly to Integer. A
                    ' non-numeric value raises an error, which goes to Trata_Erros and leaves the
                    ' mode at 0.
                    Nr_Operacao_Entrega = Ds_Configuracoes_Usuario.Tables(0).Rows(0).Item("NR_OPERACAO_CONFIRMAR_SITUACAO_NF").ToString
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Confirmacao_Entrega_Notas_Fiscais_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged

    End Sub

    ''' <summary>
    ''' The mode check runs here, after Load has finished, so the warning and the close happen once
    ''' the form is visible.
    ''' </summary>
    Private Sub frm_Confirmacao_Entrega_Notas_Fiscais_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Call Carrega_Configuracoes_Formulario(Me)
            Call Formata_Campos()

            Me.WindowState = FormWindowState.Maximized

            If Nr_Operacao_Entrega <= 0 Then
                MsgBox("USUÁRIO NÃO CONFIGURADO PARA REALIZAR ESTA OPERAÇÃO!" & vbNewLine & "VERIFIQUE AS CONFIGURAÇÕES DO USUÁRIO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Me.Close()
                Exit Sub
            End If

            Select Case Nr_Operacao_Entrega
                ' Mode 1 selects printing and mode 2 selects delivery, because the mode value is
                ' used directly as the combo index. The combo and its label are then locked.
                Case 1, 2
                    cmb_Operacao.Enabled = False
                    lab_Operacao.Enabled = False
                    cmb_Operacao.SelectedIndex = Nr_Operacao_Entrega
                ' Mode 3 leaves the combo at its current selection, and Entregar_NF rejects index
                ' 0 until the user picks an operation. Positive values other than 1, 2 and 3
                ' change nothing here.
                Case 3
                    cmb_Operacao.Enabled = True
                    lab_Operacao.Enabled = True
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Sends the search shortcut key so the form's KeyDown handler runs Carrega_Grid, as
            ' the keyboard shortcut does.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try

            ' Closing goes through the same shortcut key, so FormClosed releases the permission
            ' recordset.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the search text. The grid keeps the last results until the next search.
    ''' </summary>
    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try

            txt_NrDocumento.Text = ""
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.GotFocus
        Call ComFocus(Me, txt_NrDocumento, "Número da Chave da Nota Fiscal.", 1)
    End Sub

    Private Sub txt_NrDocumento_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumento.LostFocus
        Call SemFocus(Me, txt_NrDocumento, 1)
    End Sub

    Private Sub txt_NrDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumento.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDocumento_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrDocumento.KeyDown
        Try
            ' Enter runs the search directly. The lookup key opens the invoice search form.
            If e.KeyCode = Keys.Enter Then
                Call Carrega_Grid()
            ElseIf e.KeyCode = Cd_Campo_Pesq Then
                Call btn_NrDocumento_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDocumento_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDocumento.Validating

    End Sub

    ''' <summary>
    ''' Empties the box, then opens the invoice lookup with frm_Nome set to this form. If the box
    ''' holds text after the lookup closes, the grid is loaded with it.
    ''' </summary>
    Private Sub btn_NrDocumento_Click(sender As Object, e As EventArgs) Handles btn_NrDocumento.Click
        Try

            frm_Nome = Me.Name

            txt_NrDocumento.Text = ""
            Call Centra_Pesquisa(frm_PesqNotas_Faturamento_Outras, "", False, False)
            If Trim(txt_NrDocumento.Text) <> "" Then
                Carrega_Grid()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The confirm button runs Entregar_NF directly, with no shortcut key.
    ''' </summary>
    Private Sub btn_Confimar_Click(sender As Object, e As EventArgs) Handles btn_Confimar.Click
        Call Entregar_NF()
    End Sub
End Class
