' Lists the current user's rows from a temporary table of titles queued for multiple settlement,
' binds them to a grid and a navigator, and shows the summed fine, interest, balance and total
' balance in labels. Carregar_Grid loads the rows and calls AtualizarValoresJurosMultaSaldo, which
' sums the columns and then calls Formata_Campos to turn the label text into formatted numbers.
' When every row belongs to one entity and the financial configuration allows it, Carregar_Grid
' looks up that entity's advance balances per current account. If more than one account has an
' open balance, it offers a search form to choose one. The chosen account and balance live in two
' fields that are exposed through properties, and most routines report exceptions through
' Procedures.Trata_Erros together with the method name.
Imports System.Data.SqlClient
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports ADODB
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports dalroLor.ConexaoBd
Imports System.Drawing.Printing
Imports dalroLor.Variaveis
Imports dalroLor.Relatorios
Imports Mivorio.Empresarial.TalsaRo
Imports dalroLor.frm_ModeloGas
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exposes the cdContaAdiantamento field to code outside the form; Carregar_Grid resets it to 0
    ''' whenever several accounts have open advance balances.
    ''' </summary>
    Public Property _cdContaAdiantamento As Integer
        Get
            Return cdContaAdiantamento
        End Get
        Set(value As Integer)
            cdContaAdiantamento = value
        End Set
    End Property

    ''' <summary>
    ''' Paired with _cdContaAdiantamento; holds the balance of the chosen advance account and is
    ''' reset to 0 together with it.
    ''' </summary>
    Public Property _vlSaldoContaAdiantamento As Double
        Get
            Return vlSaldoContaAdiantamento
        End Get
        Set(value As Double)
            vlSaldoContaAdiantamento = value
        End Set
    End Property


    ''' <summary>
    ''' Toolbar images are taken from the main form's shared ImageList by position, except
    ''' btn_Modelo_Baixa, which is looked up by key; an index outside the list raises an exception
    ''' that Trata_Erros reports.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Baixar.Image = frm_Principal.img_Menus.Images(20)
            btn_Modelo_Baixa.Image = frm_Principal.img_Menus.Images.Item("Multiplos.jpg")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid and totals, then runs the advance-account check only when all loaded rows
    ''' share one entity and that entity code is positive.
    ''' </summary>
    Private Sub Carregar_Grid()
        Try

            Call Procedures.Loading_Inicia(False)

            ' Clearing first keeps a reload from appending to rows already in the dataset.
            Ds_Titulos.Clear()

            Dim StrSql As String

            ' Filtering by Codigo_Usuario keeps each user's queued titles apart in the shared
            ' temporary table.
            StrSql = "SELECT * FROM DBO.SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS " &
                    "WHERE CD_USUARIO = " & Codigo_Usuario

            Call Procedures.Set_Data_Pesquisa(StrSql, Ds_Titulos, "SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS", 0)

            Bs_Titulos.DataSource = Ds_Titulos
            Bs_Titulos.DataMember = Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").TableName
            nav_Bar.BindingSource = Bs_Titulos
            dgv_Titulos.DataSource = Bs_Titulos
            dgv_Titulos.SummaryRowVisible = True
            ' Totals are recomputed only after binding, because AtualizarValoresJurosMultaSaldo
            ' decides between summing and zeroing from dgv_Titulos.RowCount.
            Call AtualizarValoresJurosMultaSaldo()

            Call Procedures.Loading_Fim(False)

            ' The first row fixes cdEntidade, and any later row with a different entity leaves the
            ' whole Sub, which skips the advance check. For example, entities 5, 5, 7 exit at the
            ' third row. With no rows the loop never runs and cdEntidade keeps whatever value it
            ' already had.
            For i As Integer = 0 To dgv_Titulos.Rows.Count - 1
                If i = 0 Then
                    cdEntidade = dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value
                End If
                If cdEntidade <> dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value Then
                    Exit Sub
                End If
            Next

            If cdEntidade > 0 Then

                ' The configuration flag is read per company and branch; when it is off, no
                ' advance lookup is made.
                permitirSelecaoCCAdiantamento = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_PERMITIR_SELECAO_CC_ADIANTAMENTO", "TBL_FINANCEIRO_CONFIGURACOES",
                                                                        "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & Variaveis.Codigo_Filial, "", "")

                If permitirSelecaoCCAdiantamento = False Then
                    Exit Sub
                End If


                frm_Principal.st_Status.Text = "Aguarde... Verificando se o Fornecedor atual tem Adiantamentos em mais de uma conta."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rsConta As New Recordset
                StrSql = String.Empty

                With rsConta
                    .ActiveConnection = cnBanco
                    ' A client-side cursor is used so that RecordCount returns the real number of
                    ' rows, which the test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' When advances from all branches are not shown, the query is limited to the
                ' current branch; otherwise it covers every branch of the company.
                If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then

                    ' Rows are grouped per current account and kept only for this entity's
                    ' supplier advances with a nonzero net. VL_SALDO is the absolute value of
                    ' outflows minus inflows; for example, VL_SAIDA 1000 and VL_ENTRADA 1200 give
                    ' -200, reported as 200.
                    StrSql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA,  ISNULL(SUM(VL_ENTRADA),0) as VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA ,  " & vbCrLf &
                          " CASE WHEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) < 0 " & vbCrLf &
                          " THEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) * (-1) " & vbCrLf &
                          " ELSE (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) " & vbCrLf &
                          " END VL_SALDO " & vbCrLf &
                          " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & vbCrLf &
                          " WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")  " &
                          "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & cdEntidade & " AND X_ADTO_FORNECEDOR = 1" &
                          vbCrLf & " AND  (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) <>0 "

                Else

                    StrSql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA,  ISNULL(SUM(VL_ENTRADA),0) as VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA ,  " & vbCrLf &
                     " CASE WHEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) < 0 " & vbCrLf &
                     " THEN (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) * (-1) " & vbCrLf &
                     " ELSE (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) " & vbCrLf &
                     " END VL_SALDO " & vbCrLf &
                     " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " & vbCrLf &
                     " WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                    "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR HAVING CD_ENTIDADE = " & cdEntidade & " AND X_ADTO_FORNECEDOR = 1" &
                     vbCrLf & " AND  (ISNULL(SUM(VL_SAIDA),0) -  ISNULL(SUM(VL_ENTRADA),0)) <>0 "

                End If

                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsConta, StrSql)

                StrSql = String.Empty

                ' Only two or more accounts trigger the prompt; with one or none, the account and
                ' balance fields keep their previous values. The default button is No.
                If rsConta.RecordCount > 1 Then
                    cdContaAdiantamento = 0
                    vlSaldoContaAdiantamento = 0

                    If MsgBox("Atenção! O fornecedor atual possui adiantamento em aberto em várias contas." & vbCrLf & "Deseja efetuar a seleção da conta corrente?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        ' The search form receives the entity code, and the global frm_Chamou is
                        ' set to this form's name before Centra_Pesquisa_Sem_Maximizar centres and
                        ' shows it.
                        Dim frm As New frm_PesqFinanceiro_Conta_Corrente_Adiantamento
                        frm.cdEntidade = cdEntidade
                        frm_Chamou = Me.Name
                        Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm)
                    Else
                        cdContaAdiantamento = 0
                        vlSaldoContaAdiantamento = 0
                    End If

                End If

                ' The recordset is closed only on this path, because it is created only inside the
                ' positive-entity branch.
                rsConta.Close()
                rsConta = Nothing

            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub AtualizarValoresJurosMultaSaldo()
        ' Sum over an empty DataTable yields DBNull, which CDbl cannot convert, so the labels are
        ' set to zero when there are no rows. Formatting still runs either way.
        If dgv_Titulos.RowCount > 0 Then
            ' Compute with an empty filter sums the column over every row of the table, and the
            ' Double is stored as label text for Formata_Campos to reformat.
            lbl_VlMulta_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_MULTA)", ""))
            lbl_VlJuros_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_JUROS)", ""))
            lbl_VlSaldo_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_SALDO)", ""))
            lbl_VlSaldo_Total_Selecionado.Text = CDbl(Ds_Titulos.Tables("SRE_TMP_FINANCEIRO_TITULOS_ABAIXAR_MULTIPLOS").Compute("Sum(VL_SALDO_TOTAL)", ""))
        Else
            lbl_VlMulta_Selecionado.Text = 0
            lbl_VlJuros_Selecionado.Text = 0
            lbl_VlSaldo_Selecionado.Text = 0
            lbl_VlSaldo_Total_Selecionado.Text = 0
        End If
        ' Runs on both branches so the labels always end up in the same number format.
        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Column names are looked up one by one, so a missing column raises an exception that skips
    ''' the remaining alignments and the AutoGenerateColumns setting.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Titulos.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DS_ESPECIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Titulos.Columns("NR_ATRASO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Money columns are right-aligned and codes and dates are centred, so the headers line
            ' up with their values.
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
            ' Turning off auto-generation keeps later rebinding from adding columns that are not
            ' defined in the grid.
            dgv_Titulos.AutoGenerateColumns = False
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any non-numeric label text with 0 before formatting, so Format always receives a
    ''' number-like value, then restores the status bar to "Pronto."
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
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

            ' The "Standard" named format gives thousand separators and two decimal digits,
            ' following the current culture.
            lbl_VlJuros_Selecionado.Text = Format(lbl_VlJuros_Selecionado.Text, "Standard")
            lbl_VlSaldo_Selecionado.Text = Format(lbl_VlSaldo_Selecionado.Text, "Standard")
            lbl_VlSaldo_Total_Selecionado.Text = Format(lbl_VlSaldo_Total_Selecionado.Text, "Standard")
            lbl_VlMulta_Selecionado.Text = Format(lbl_VlMulta_Selecionado.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_Multipla_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Procedures.Libera_Form receives the closing form so that shared cleanup happens on
            ' every close path.
            Call Procedures.Libera_Form(Me)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub frm_Financeiro_Baixa_Titulos_Baixa_Multipla_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shift = 0 means Shift is not held. Both shortcut keys come from Variaveis: one opens
            ' table information for this form and the other closes it.
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + Chr(13) + Chr(10) + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
