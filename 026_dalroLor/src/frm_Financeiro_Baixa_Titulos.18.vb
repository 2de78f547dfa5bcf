' Part of a Windows Forms form that holds two grids, one with receivable columns and one with
' payable columns, plus filter text boxes and total labels. Alinha_Header sets the header
' alignment of every listed column in each grid, turns off column auto-generation, and passes each
' grid to Procedures.ConfigurarExibicaoColunasGrid along with the form's Name. Formata_Campos
' replaces non-numeric text in the value and percentage fields with zero and reformats them with
' the "Standard" named format. It shows its progress in frm_Principal's status bar. Neither
' routine rethrows: any exception goes to Trata_Erros with the current method's name appended.
Imports System.Data.OleDb
Imports ADODB
Imports dalroLor.dba
Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns are looked up by name, so every name here must match a designer column exactly,
    ''' including leading underscores. An unknown name makes Columns(name) return Nothing, and the
    ''' .HeaderCell access then throws. The Catch reports that error, and every later line is
    ''' skipped, including all of the payable grid's setup.
    ''' </summary>
    Private Sub Alinha_Header()

        ' A single Try covers both grids, so a failure in the receivable block also leaves the
        ' payable grid without its alignments and display configuration.
        Try

            ''Formatação do Grid de Contas a Receber
            dgv_Contas_AReceber.Columns("X_BAIXAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("_CD_EMPRESA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DS_ABREVIACAO_CARTEIRA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("_CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("_CD_PORTADOR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DS_ESPECIE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DT_EMISSAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DT_VENCIMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("NR_ATRASO_CR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("NR_NUMERO_NFSE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DT_PAGAMENTO_CR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Value (VL_) columns get right-aligned headers, free-text columns such as document,
            ' client and barcode get left-aligned headers, and all other columns are centered.
            dgv_Contas_AReceber.Columns("VL_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("NR_PARCELA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("NR_PARCELAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("NR_DOCUMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contas_AReceber.Columns("CD_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DS_SITUACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_AReceber.Columns("DS_CLIENTE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contas_AReceber.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_JURO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_RECEBIDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_SALDO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("_VL_JUROS_MENSAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_MULTA_MENSAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("_VL_SALDO_JUROS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("DS_CODIGO_BARRA_LINHA_DIGITAVEL_ARECEBER").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contas_AReceber.Columns("VL_OUTROS_ACRESCIMOS_CR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_OUTRAS_DEDUCOES_CR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_AReceber.Columns("VL_MULTA_REC").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding a data source later will not add or rebuild
            ' columns. The header styles set above therefore stay on the designer columns.
            dgv_Contas_AReceber.AutoGenerateColumns = False

            ' Called only after the alignments are set. It receives the form's Name and this grid,
            ' so whatever it changes is applied on top of the header styling.
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Contas_AReceber, False)

            ' DoEvents lets the form repaint between the two grids. It also processes any pending
            ' user input at this point, in the middle of the method.
            Application.DoEvents()

            ''Formatação do Grid de Contas a Pagar
            dgv_Contas_APagar.Columns("X_BAIXAR_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("CD_FILIAL_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("_CD_EMPRESA_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DS_ABREVIACAO_CARTEIRA_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("_CD_FORMA_PAGAMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("_CD_PORTADOR_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DS_ESPECIE_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DT_EMISSAO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DT_VENCIMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DT_PAGAMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("NR_ATRASO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("VL_PARCELA_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("NR_PARCELA_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("NR_PARCELAS_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("NR_DOCUMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contas_APagar.Columns("CD_FORNECEDOR_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DS_FORNECEDOR_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contas_APagar.Columns("VL_DESCONTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("VL_JURO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("VL_PAGAMENTO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("VL_SALDO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("DT_ACEITE_BOLETO_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Contas_APagar.Columns("DS_CODIGO_BARRA_LINHA_DIGITAVEL_APAGAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Contas_APagar.Columns("VL_OUTROS_ACRESCIMOS_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("VL_OUTRAS_DEDUCOES_CP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Contas_APagar.Columns("VL_MULTA_PAGA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Contas_APagar.AutoGenerateColumns = False

            ' Same display configuration as the receivable grid, using the same form Name, so both
            ' grids are handled under one form identity.
            Call Procedures.ConfigurarExibicaoColunasGrid(Me.Name, dgv_Contas_APagar, False)

            Application.DoEvents()

        Catch ex As Exception

            ' The message is the exception text plus the method name, read through reflection, so
            ' the error report shows which routine failed without a hard-coded label.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Normalizes the filter boxes and total labels so later code that reads them as numbers finds
    ''' numeric text. It does this in two passes: first zero-fill anything that is not numeric, then
    ''' reformat.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            ''Exibe uma mensagem na barra de Títulos
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar paint the waiting message before the field work begins.
            Application.DoEvents()

            ' IsNumeric decides which fields get reset. An empty or non-numeric entry, for example
            ' "" or "abc", becomes "0" through VB's implicit Integer-to-String conversion, while a
            ' value that is already numeric is left unchanged here.
            If Not IsNumeric(txt_VlInicial.Text) Then txt_VlInicial.Text = 0
            If Not IsNumeric(txt_VlFinal.Text) Then txt_VlFinal.Text = 0
            If Not IsNumeric(txt_PrJuros_Mensal.Text) Then txt_PrJuros_Mensal.Text = 0
            If Not IsNumeric(txt_PrMulta_Mensal.Text) Then txt_PrMulta_Mensal.Text = 0
            ' The tolerance-days box is only zero-filled. It is not passed to the "Standard"
            ' reformat below, so it keeps its plain integer form.
            If Not IsNumeric(txt_NrDias_Tolerancia.Text) Then txt_NrDias_Tolerancia.Text = 0
            ' The total labels get the same zero-fill as the input boxes, because the next pass
            ' formats them too.
            If Not IsNumeric(lbl_VlJuros_Selecionado.Text) Then lbl_VlJuros_Selecionado.Text = 0
            If Not IsNumeric(lbl_VlSaldo_Selecionado.Text) Then lbl_VlSaldo_Selecionado.Text = 0
            If Not IsNumeric(lbl_VlMulta_Selecionado.Text) Then lbl_VlMulta_Selecionado.Text = 0
            If Not IsNumeric(lbl_VlSaldo_Total_Selecionado.Text) Then lbl_VlSaldo_Total_Selecionado.Text = 0
            If Not IsNumeric(lbl_VlBaixado.Text) Then lbl_VlBaixado.Text = 0

            ' Runs after the zero-fill, so every field handed to Format already holds numeric
            ' text. The output uses the current culture's separators for the "Standard" format.
            lbl_VlJuros_Selecionado.Text = Format(lbl_VlJuros_Selecionado.Text, "Standard")
            lbl_VlSaldo_Selecionado.Text = Format(lbl_VlSaldo_Selecionado.Text, "Standard")
            lbl_VlSaldo_Total_Selecionado.Text = Format(lbl_VlSaldo_Total_Selecionado.Text, "Standard")
            lbl_VlMulta_Selecionado.Text = Format(lbl_VlMulta_Selecionado.Text, "Standard")
            lbl_VlBaixado.Text = Format(lbl_VlBaixado.Text, "Standard")
            ' The value range and percentage boxes are reformatted in place, so the user sees the
            ' formatted text in the box itself.
            txt_VlInicial.Text = Format(txt_VlInicial.Text, "Standard")
            txt_VlFinal.Text = Format(txt_VlFinal.Text, "Standard")
            txt_PrJuros_Mensal.Text = Format(txt_PrJuros_Mensal.Text, "Standard")
            txt_PrMulta_Mensal.Text = Format(txt_PrMulta_Mensal.Text, "Standard")

            ''Exibe uma mensagem na barra de Títulos
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The reset of the status bar to "Pronto." sits inside the Try. If any earlier step
            ' throws, the status bar keeps showing the waiting message after this error is
            ' reported.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub


End Class
