' Lists the logged-in user's queued titles from a temporary table and lets the user adjust
' discount, interest and fine per row. It then writes one PEFIN occurrence per grid row and
' updates each installment's flags, all inside one database transaction. Load copies the caller's
' name from the shared frm_Nome before Shown runs. Shown uses that copy to lock the operation to
' inclusion (index 1) or exclusion (index 2), and it enables the discharge-reason fields only for
' exclusion. Carregar_Grid binds Ds_Titulos through Bs_Titulos to the grid and navigator and
' totals the money labels, which Formata_Campos then normalizes. Gerar_Lancamentos reads values
' straight from the grid, so edits made in CellEndEdit reach the saved occurrences.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net.WebRequestMethods

Public Class frm_Financeiro_PEFIN_Ocorrencias_Multipla

    ''' <summary>
    ''' Holds the single SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS table. Carregar_Grid clears it
    ''' before each reload, so rows from an earlier load are not stacked on top of the new ones.
    ''' </summary>
    Dim Ds_Titulos As New DataSet
    ''' <summary>
    ''' Sits between Ds_Titulos and both the grid and the navigator bar, so moving with either one
    ''' keeps the other on the same row.
    ''' </summary>
    Dim Bs_Titulos As New BindingSource
    ''' <summary>
    ''' Copy of frm_Nome taken in Load. Shown matches it against two caller form names to pick the
    ''' operation; any other value leaves the operation combo as the earlier setup calls left it.
    ''' </summary>
    Dim frm_Detalhamento As String = ""
    ''' <summary>
    ''' Starts as True and is overwritten in Shown from the filial/empresa configuration row. When
    ''' True, each occurrence is dated with the title's DT_VENCIMENTO; when False, with
    ''' Dt_Servidor_Login.
    ''' </summary>
    Dim X_Utiliza_Data_Original_Vencimento_Titulo As Boolean = True

    ''' <summary>
    ''' Points the navigator at the main form's menu image list and takes each button icon from that
    ''' same list by index. If this fails, the error goes to Trata_Erros and the form still works
    ''' without icons.
    ''' </summary>
    Private Sub Carrega_Imagens()


        Try

            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Baixar.Image = frm_Principal.img_Menus.Images(20)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Reloads the user's queued titles, rebinds them and refreshes the four total labels. Shown
    ''' calls it once, after the headers are aligned and the fields enabled.
    ''' </summary>
    Private Sub Carregar_Grid()

        Try

            Call Loading_Inicia(False)

            Ds_Titulos.Clear()

            ' The filter on CD_USUARIO means each user sees only their own queue in the shared
            ' temporary table.
            Call Set_Data_Pesquisa("SELECT * " &
                                   "FROM DBO.SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS " &
                                   "WHERE CD_USUARIO = " & Codigo_Usuario,
                                   Ds_Titulos,
                                   "SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS",
                                   0)

            Bs_Titulos.DataSource = Ds_Titulos
            ' DataMember names the loaded table, so the binding source exposes its rows rather
            ' than the DataSet's list of tables.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").TableName
            nav_Bar.BindingSource = Bs_Titulos

            dgv_Titulos.DataSource = Bs_Titulos
            dgv_Titulos.SummaryRowVisible = True

            ' Sums are computed only when rows exist, because Compute over an empty table returns
            ' DBNull and CDbl cannot convert it. For example, VL_SALDO values 100, 50.5 and 20 put
            ' 170.5 into lbl_VlSaldo_Selecionado.
            If dgv_Titulos.RowCount > 0 Then

                lbl_VlMulta_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_MULTA)", ""))
                lbl_VlJuros_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_JUROS)", ""))
                lbl_VlSaldo_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_SALDO)", ""))
                lbl_VlSaldo_Total_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_SALDO_TOTAL)", ""))

            End If

            ' On an empty grid the labels still hold their earlier text, and Formata_Campos turns
            ' anything non-numeric into 0.
            Call Formata_Campos()

            Call Loading_Fim(False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Aligns headers by column name: money columns right, NR_DOCUMENTO left and the rest centered.
    ''' A missing column name throws, so the remaining lines and the AutoGenerateColumns change are
    ''' skipped and the error is reported.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Titulos.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DS_ESPECIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_ATRASO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Titulos.Columns("CD_ENTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_JUROS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_MULTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("VL_SALDO_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Titulos.Columns("X_AUTORIZADO_EXTENSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Runs before Carregar_Grid binds the data. With auto-generation off, binding fills
            ' only the columns that already exist instead of adding one per table field.
            dgv_Titulos.AutoGenerateColumns = False

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Gives the four total labels a value in every case: any text IsNumeric rejects, such as an
    ''' empty string, becomes 0, and each label is then reformatted with the "Standard" style.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status text repaint before the formatting work continues.
            Application.DoEvents()

            If IsNumeric(lbl_VlJuros_Selecionado.Text) = False Then

                lbl_VlJuros_Selecionado.Text = 0

            End If

            If IsNumeric(lbl_VlSaldo_Selecionado.Text) = False Then

                lbl_VlSaldo_Selecionado.Text = 0

            End If

            If IsNumeric(lbl_VlMulta_Selecionado.Text) = False Then

                lbl_VlMulta_Selecionado.Text = 0

            End If

            If IsNumeric(lbl_VlSaldo_Total_Selecionado.Text) = False Then

                lbl_VlSaldo_Total_Selecionado.Text = 0

            End If

            lbl_VlJuros_Selecionado.Text = Format(lbl_VlJuros_Selecionado.Text, "Standard")
            lbl_VlSaldo_Selecionado.Text = Format(lbl_VlSaldo_Selecionado.Text, "Standard")
            lbl_VlSaldo_Total_Selecionado.Text = Format(lbl_VlSaldo_Total_Selecionado.Text, "Standard")
            lbl_VlMulta_Selecionado.Text = Format(lbl_VlMulta_Selecionado.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Cleanup on close is left entirely to the shared Libera_Form routine.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Ocorrencias_Multipla_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            Call Libera_Form(Me)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Handles two configurable shortcut keys, Cd_InfoTab and Cd_Sair, and only when Shift is not
    ''' held. Each branch exits once it has handled its key.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Ocorrencias_Multipla_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            '----------------------------------------------------------------------
            ' VERIFICA SE A TECLA PRESSIONADA É A TECLA DE ATALHO PARA INFORMAÇÃO
            ' SOBRE O BANCO DE DADOS.
            '----------------------------------------------------------------------
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                ' Leaving Handled False lets the key continue to any other handlers.
                e.Handled = False

                Call Informacao_Tabelas(Me, "", "")

                Exit Sub

            End If

            If e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                Me.Close()
                Exit Sub

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Passes every key press to Enter_Tab.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Ocorrencias_Multipla_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Runs setup in a fixed order: navigator hints, header alignment, icons, saved settings, label
    ''' formatting and field enabling come first, and only then the grid load. The operation combo
    ''' is then locked, so the caller decides the operation.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Ocorrencias_Multipla_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            Call Dicas_BarraMenu(Me, nav_Bar)

            Call Alinha_Header()

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Formata_Campos()

            Call Habilita_Campo(1, Me)

            Call Carregar_Grid()

            lab_Operacao.Enabled = False
            cmb_Operacao.Enabled = False

            Select Case frm_Detalhamento

                Case "frm_Financeiro_Baixa_Titulos_Incluir_Pefin"

                    ' Index 1 is stored as NR_OPERACAO and selects the inclusion update in
                    ' Gerar_Lancamentos. No discharge reason is entered for it.
                    cmb_Operacao.SelectedIndex = 1
                    lab_MotivoBaixa.Enabled = False
                    txt_MotivoBaixa.Enabled = False
                    btn_MotivoBaixa.Enabled = False

                Case "frm_Financeiro_Baixa_Titulos_Excluir_Pefin"

                    ' Index 2 selects the update that only clears X_SERASA, and it enables the
                    ' discharge-reason code.
                    cmb_Operacao.SelectedIndex = 2
                    lab_MotivoBaixa.Enabled = True
                    txt_MotivoBaixa.Enabled = True
                    btn_MotivoBaixa.Enabled = True
            End Select

            ' VER PARÂMETRO PARA UTILIZAÇÃO DA DATA DA OCORRÊNCIA IGUAL A DATA DE VENCIMENTO DO TÍTULO.
            ' SÓ PODE DEIXAR COMO Sim SE FOR BANCO DE AGÊNCIA.
            X_Utiliza_Data_Original_Vencimento_Titulo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                            Me.Name,
                                                                            "X_UTILIZA_DATA_ORIGINAL_VENCIMENTO_TITULO",
                                                                            "TBL_FINANCEIRO_PEFIN_CONFIGURACOES",
                                                                            "CD_FILIAL = " & Codigo_Filial & " AND " &
                                                                            "CD_EMPRESA = " & Codigo_Empresa, "", "")

            'Maximiza o Formulário
            Me.WindowState = FormWindowState.Maximized

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' frm_Nome is shared and later overwritten by the two lookup buttons, so it is copied here at
    ''' load time.
    ''' </summary>
    Private Sub frm_Financeiro_PEFIN_Ocorrencias_Multipla_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            frm_Detalhamento = frm_Nome

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Sends the configured exit key as a keystroke, so closing goes through the same KeyDown path
    ''' as pressing the key.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Baixar_Click(sender As Object, e As EventArgs) Handles btn_Baixar.Click

        Call Gerar_Lancamentos()

    End Sub
    ''' <summary>
    ''' Checks the nature code, sums VL_SALDO_TOTAL over the grid and asks for confirmation. Then,
    ''' in one transaction, it inserts one TBL_FINANCEIRO_PEFIN_OCORRENCIAS row and runs one
    ''' installment update per grid row. On success the form is disposed.
    ''' </summary>
    Private Sub Gerar_Lancamentos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the nature code is checked here. Errors left on other fields by their
            ' Validating handlers, such as an unknown discharge reason, are also caught by
            ' Verifica_ErrorProvider.
            If IsNumeric(txt_Natureza.Text) = False Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            Dim I As Integer = 0
            ' A String used as a running sum through CDbl. For example, rows of 120 and 30.5 give
            ' 150.5.
            Dim Vl_SaldoTotal As String = 0
            Dim Sql As String
            Dim rsOcorrencia As Recordset

            For I = 0 To dgv_Titulos.RowCount - 1

                Vl_SaldoTotal = CDbl(Vl_SaldoTotal) + CDbl(dgv_Titulos.Rows(I).Cells("VL_SALDO_TOTAL").Value)

            Next

            ' A zero or negative total stops the process before confirmation. With an empty grid
            ' the loop never runs and the total stays 0, so this check also covers that case.
            If Vl_SaldoTotal <= 0 Then

                MsgBox("Nenhum Título a Gerar.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Exit Sub

            End If

            ' vbDefaultButton2 makes No the default answer, so pressing Enter does not generate
            ' anything.
            If MsgBox("Confirma Gerar Ocorrência PEFIN " & Format(CDbl(Vl_SaldoTotal), "Standard") & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then

                Exit Sub

            End If

            If dgv_Titulos.RowCount <= 0 Then

                Exit Sub

            End If

            ' One client-side recordset on CnBanco is reused for every row and is closed and
            ' reopened on each pass.
            rsOcorrencia = New Recordset

            With rsOcorrencia

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            Call Loading_Inicia(False)

            ' Set to True only after BeginTrans and back to False only after CommitTrans. Finally
            ' therefore rolls back exactly when the loop or the commit threw.
            Dim X_Transacao_Aberta As Boolean = False

            Try

            ' Occurrence inserts and installment updates share this transaction, so either every
            ' grid row is saved or none is.
            CnBanco.BeginTrans()
            X_Transacao_Aberta = True

            For I = 0 To dgv_Titulos.RowCount - 1

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação - PEFIN."
                Application.DoEvents()

                With rsOcorrencia

                    ' ADODB state 1 is adStateOpen; the recordset left open by the previous row is
                    ' closed before it is reopened.
                    If .State = 1 Then .Close()

                    Sql = "SELECT * FROM DBO.TBL_FINANCEIRO_PEFIN_OCORRENCIAS WHERE (CD_PEFIN = 0)"

                    ' Opened with a dynamic cursor and pessimistic locking only to provide an
                    ' updatable recordset for AddNew.
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                    Sql = String.Empty

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = Codigo_Filial
                    .Fields("CD_ENTIDADE").Value = dgv_Titulos.Rows(I).Cells("CD_ENTIDADE").Value
                    ' Grid CD_LANCAMENTO and NR_PARCELA become the _CR columns, and NR_DOCUMENTO
                    ' becomes NR_CONTRATO.
                    .Fields("CD_LANCAMENTO_CR").Value = dgv_Titulos.Rows(I).Cells("CD_LANCAMENTO").Value
                    .Fields("NR_PARCELA_CR").Value = dgv_Titulos.Rows(I).Cells("NR_PARCELA").Value
                    .Fields("NR_CONTRATO").Value = dgv_Titulos.Rows(I).Cells("NR_DOCUMENTO").Value
                    .Fields("CD_PEFIN_NATUREZA").Value = txt_Natureza.Text
                    ' The combo indexes are stored directly as the operation and
                    ' communication-type codes.
                    .Fields("NR_OPERACAO").Value = cmb_Operacao.SelectedIndex
                    .Fields("NR_TIPO_COMUNICADO").Value = cmb_TipoComunicado.SelectedIndex
                    If X_Utiliza_Data_Original_Vencimento_Titulo = True Then
                        .Fields("DT_OCORRENCIA").Value = dgv_Titulos.Rows(I).Cells("DT_VENCIMENTO").Value
                    Else
                        .Fields("DT_OCORRENCIA").Value = Dt_Servidor_Login
                    End If
                    .Fields("DT_COMPROMISSO").Value = Dt_Servidor_Login
                    ' The amount saved is VL_SALDO, not VL_SALDO_TOTAL. Interest, fine and
                    ' discount edits change the confirmed total but not this value.
                    .Fields("VL_OCORRENCIA").Value = dgv_Titulos.Rows(I).Cells("VL_SALDO").Value

                    ' A blank or whitespace-only reason is stored as DBNull.
                    If Trim(txt_MotivoBaixa.Text) <> "" Then

                        .Fields("CD_MOTIVO_BAIXA").Value = txt_MotivoBaixa.Text

                    Else

                        .Fields("CD_MOTIVO_BAIXA").Value = System.DBNull.Value

                    End If

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    ' The new row is written inside the open transaction.
                    .Update()

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação do Título."
                    Application.DoEvents()

                    ' Any operation other than 1 or 2 still writes the occurrence but leaves the
                    ' installment untouched.
                    Select Case cmb_Operacao.SelectedIndex
                        Case 1

                            '----------------------------------------------------------------------------------------
                            ' AO INCLUIR TODOS OS REGISTRO QUE NÃO ESTÃO A INCLUIR FICARÃO DADOS NO PEFIN.
                            ' QUANTO A MARCAÇÃO DESSES REGISTROS É NECESSÀRIO SETAR ALGUMAS BANDEIRAS.
                            ' O REGISTRO DEVERÁ SER BAIXADO PARA QUE NENHUM EVENTO POSSA SER GRAVADO NESSE
                            ' mesmo. Para titulos EM FILIAL O SALDO DENTRO DA TBL_FINANCEIRO_TITULOS_ARECEBER
                            ' DEVERÁ ESTAR ZERADO.
                            '----------------------------------------------------------------------------------------
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                            "SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor_Login), "yyyy-MM-dd") & "', 102), " &
                                            "X_SERASA = 1, " &
                                            "X_CHEQUE_DEVOLVIDO = 0, " &
                                            "X_CANCELADO = 0, " &
                                            "X_SPC = 0, " &
                                            "X_SUSTADO = 0, " &
                                            "X_PROTESTADO = 0, " &
                                            "X_DESCONTADO = 0, " &
                                            "X_ENDOSSO = 0, " &
                                            "X_SEM_LUCRO = 0, " &
                                            "X_CARTORIO = 0, " &
                                            "X_LIQUIDACAO_DESCONTO = 0 " &
                                            "WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(I).Cells("CD_LANCAMENTO").Value &
                                            " AND NR_PARCELA = " & dgv_Titulos.Rows(I).Cells("NR_PARCELA").Value)

                        Case 2

                            '-----------------------------------------------------------------
                            ' AO EXCLUIR INDICAR E BR PARA NÃO DAR MAIS PEFIN PARA ESSE TÍTULO
                            '-----------------------------------------------------------------
                            CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                             "SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor_Login), "yyyy-MM-dd") & "', 102), " &
                                             "X_SERASA = 0 " &
                                             "WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(I).Cells("CD_LANCAMENTO").Value &
                                             " AND NR_PARCELA = " & dgv_Titulos.Rows(I).Cells("NR_PARCELA").Value)

                    End Select

                End With

            Next

            CnBanco.CommitTrans()
            ' Cleared right after the commit, so Finally does not roll back a transaction that
            ' succeeded.
            X_Transacao_Aberta = False

            Finally

                ' Finally runs on both paths. After a rollback the exception moves on to the outer
                ' Catch, so Loading_Fim and the success message are skipped.
                If X_Transacao_Aberta = True Then CnBanco.RollbackTrans()

                Call Fechar_Recordset(rsOcorrencia)

            End Try

            Call Loading_Fim(False)

            MsgBox("Ocorrências PEFIN Geradas com Sucesso.", vbInformation + vbOKOnly, My.Application.Info.Title)

            frm_Principal.st_Status.Text = "Pronto."

            ' Disposing the form after success means the queue cannot be submitted a second time
            ' from this instance.
            Me.Dispose()

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                            Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Resets three of the totals to 0 before reformatting. The fine label is not reset and keeps
    ''' its current value.
    ''' </summary>
    Private Sub tab_Titulos_Click(sender As Object, e As EventArgs) Handles tab_Principal.Click

        lbl_VlJuros_Selecionado.Text = 0
        lbl_VlSaldo_Selecionado.Text = 0
        lbl_VlSaldo_Total_Selecionado.Text = 0

        Call Formata_Campos()


    End Sub
    ''' <summary>
    ''' Paints any row whose NR_ATRASO is numeric and above 0 MistyRose. The string is compared to 0
    ''' numerically through VB's implicit conversion.
    ''' </summary>
    Private Sub dgv_Titulos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Titulos.CellFormatting

        Try

            If dgv_Titulos.Columns(e.ColumnIndex).Name = "NR_ATRASO" Then

                If IsNothing(e.Value) = False AndAlso IsNumeric(e.Value.ToString()) = True AndAlso e.Value.ToString() > 0 Then

                    dgv_Titulos.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.MistyRose

                End If

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Recomputes the current row as VL_SALDO + VL_JUROS + VL_MULTA - VL_DESCONTO, treating null or
    ''' non-numeric entries as 0. For example, saldo 100, juros 5, multa 2 and desconto 10 give a
    ''' total of 97. Values are written back with the "Standard" format. The summary labels are not
    ''' recalculated here.
    ''' </summary>
    Private Sub dgv_Titulos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Titulos.CellEndEdit

        Dim Vl_Desconto As String = ""
        Dim Vl_Juros As String = ""
        Dim Vl_Multa As String = ""

        If IsDBNull(dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value) = False Then

            Vl_Desconto = dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value

        End If
        If IsDBNull(dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value) = False Then

            Vl_Juros = dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value

        End If
        If IsDBNull(dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value) = False Then

            Vl_Multa = dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value

        End If

        If IsNumeric(Vl_Desconto) = False Then

            Vl_Desconto = 0

        End If
        If IsNumeric(Vl_Juros) = False Then

            Vl_Juros = 0

        End If

        If IsNumeric(Vl_Multa) = False Then

            Vl_Multa = 0

        End If

        ' The discount is checked against VL_SALDO alone. For example, with saldo 100 and a
        ' discount of 150 the user is warned, the discount is reset to 0 and the total becomes
        ' saldo plus interest and fine.
        If CDbl(Vl_Desconto) > CDbl(dgv_Titulos.CurrentRow.Cells("VL_SALDO").Value) Then

            MsgBox("Valor do Desconto não pode ser Maior que o Valor Total do Título!", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Vl_Desconto = 0

        End If

        dgv_Titulos.CurrentRow.Cells("VL_SALDO_TOTAL").Value = CDbl(dgv_Titulos.CurrentRow.Cells("VL_SALDO").Value) + CDbl(Vl_Juros) + CDbl(Vl_Multa) - CDbl(Vl_Desconto)
        dgv_Titulos.CurrentRow.Cells("VL_DESCONTO").Value = Format(CDbl(Vl_Desconto), "Standard")
        dgv_Titulos.CurrentRow.Cells("VL_JUROS").Value = Format(CDbl(Vl_Juros), "Standard")
        dgv_Titulos.CurrentRow.Cells("VL_MULTA").Value = Format(CDbl(Vl_Multa), "Standard")

        Vl_Desconto = String.Empty
        Vl_Juros = String.Empty
        Vl_Multa = String.Empty

    End Sub
    ''' <summary>
    ''' The grid reuses its editing control across cells. The handler is removed first so it never
    ''' stacks and other columns stay unrestricted, then it is added only at column positions 15, 16
    ''' and 17.
    ''' </summary>
    Private Sub dgv_Titulos_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Titulos.EditingControlShowing
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal

        If CType(sender, DataGridView).CurrentCell.ColumnIndex = 15 Then

            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal


        ElseIf CType(sender, DataGridView).CurrentCell.ColumnIndex = 16 Then

            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal


        ElseIf CType(sender, DataGridView).CurrentCell.ColumnIndex = 17 Then

            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal


        End If

    End Sub
    Private Sub txt_Natureza_GotFocus(sender As Object, e As EventArgs) Handles txt_Natureza.GotFocus

        Call ComFocus(Me, txt_Natureza, "Código da Natureza.", 1)

    End Sub
    Private Sub txt_Natureza_LostFocus(sender As Object, e As EventArgs) Handles txt_Natureza.LostFocus

        Call SemFocus(Me, txt_Natureza, 1)

    End Sub
    Private Sub txt_Natureza_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Natureza.KeyPress

        ' Each typed character is replaced by the character code that Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    Private Sub txt_Natureza_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Natureza.KeyDown

        Try

            ' The configured search key opens the same lookup as the nature button.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_Natureza_Click(sender, e)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    ''' <summary>
    ''' Text equal to txt_DescCampo skips validation. A numeric code is looked up, and an unknown
    ''' one sets an error and cancels, so focus stays in the field. Non-numeric text clears the
    ''' description and the error, and Gerar_Lancamentos then blocks the empty code.
    ''' </summary>
    Private Sub txt_Natureza_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Natureza.Validating

        Try

            If txt_Natureza.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Natureza.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza."
                Application.DoEvents()

                Dim rsNatureza As New Recordset
                Dim Sql As String

                With rsNatureza

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_NATUREZA, " &
                          "DS_ABREVIACAO_CURTA " &
                          "FROM DBO.TBL_FINANCEIRO_PEFIN_NATUREZAS " &
                          "WHERE CD_PEFIN_NATUREZA = " & txt_Natureza.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                               Me.Name,
                               0,
                               rsNatureza,
                               Sql)

                    Sql = String.Empty

                    ' Zero records means the code does not exist. Otherwise the label shows the
                    ' description and the short abbreviation separated by " / ".
                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_Natureza.Text = .Fields("DS_NATUREZA").Value & " / " & .Fields("DS_ABREVIACAO_CURTA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    rsNatureza = Nothing

                End With

            Else

                lbl_Natureza.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Natureza, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_Natureza_Click(sender As Object, e As EventArgs) Handles btn_Natureza.Click

        Try

            ' frm_Nome is overwritten with this form's name plus a suffix before the shared search
            ' form opens. The suffix is what separates this lookup from the discharge-reason
            ' lookup, which makes the same Centra_Pesquisa call.
            frm_Nome = Me.Name & "_Natureza"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_PEFIN_Ocorrencias", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_MotivoBaixa_GotFocus(sender As Object, e As EventArgs) Handles txt_MotivoBaixa.GotFocus

        Call ComFocus(Me, txt_MotivoBaixa, "Código do Motivo da Baixa.", 1)

    End Sub
    ''' <summary>
    ''' Wired to txt_MotivoBaixa's LostFocus, pairing with the ComFocus call in its GotFocus
    ''' handler.
    ''' </summary>
    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_MotivoBaixa.LostFocus

        Call SemFocus(Me, txt_MotivoBaixa, 1)

    End Sub
    Private Sub txt_MotivoBaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_MotivoBaixa.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then

                ' The configured search key opens the same lookup as the discharge-reason button.
                Call btn_MotivoBaixa_Click(sender, e)


            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    Private Sub txt_MotivoBaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_MotivoBaixa.KeyPress

        ' Same filter as the nature field: each character is passed through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub
    ''' <summary>
    ''' Works the same way as the nature validation, against TBL_FINANCEIRO_PEFIN_MOTIVO_BAIXAS. An
    ''' unknown code cancels, and non-numeric or blank text clears the label and the error. A blank
    ''' reason is later saved as DBNull.
    ''' </summary>
    Private Sub txt_MotivoBaixa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_MotivoBaixa.Validating

        Try

            If txt_MotivoBaixa.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_MotivoBaixa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Motivo da Baixa."
                Application.DoEvents()

                Dim rsMotivoBaixa As New Recordset
                Dim Sql As String

                With rsMotivoBaixa

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    Sql = "SELECT DS_MOTIVO_BAIXA " &
                            "FROM DBO.TBL_FINANCEIRO_PEFIN_MOTIVO_BAIXAS " &
                            "WHERE CD_MOTIVO_BAIXA = " & txt_MotivoBaixa.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name,
                               Me.Name,
                               0,
                               rsMotivoBaixa,
                               Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_MotivoBaixa, "Nenhum Motivo da Baixa com este Código", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True

                    Else

                        lbl_MotivoBaixa.Text = .Fields("DS_MOTIVO_BAIXA").Value

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_MotivoBaixa, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                    rsMotivoBaixa = Nothing

                End With

            Else

                lbl_MotivoBaixa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_MotivoBaixa, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)

        End Try

    End Sub
    Private Sub btn_MotivoBaixa_Click(sender As Object, e As EventArgs) Handles btn_MotivoBaixa.Click

        Try

            ' Uses the "_Motivo_Baixa" suffix on frm_Nome, so the shared search opened next
            ' differs from the nature lookup.
            frm_Nome = Me.Name & "_Motivo_Baixa"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_financeiro_PEFIN_Ocorrencias", False, False)

        Catch Ex As Exception

            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                            Me.Name, Nothing)

        End Try

    End Sub


End Class
