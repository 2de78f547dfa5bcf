' Lets the user spread a note's header-level amounts (freight, insurance, discount and other
' charges) across the note's items and save the per-item values, for either of two calling screens
' chosen by the shared variable frm_Chamou. On Load the decimal pattern and the initial
' distribution option are read from company settings. On Shown the header totals are loaded, the
' item grid is queried and every amount is reformatted. Typing in a cell marks Editou, and
' Grid_Validar_Valores then puts, for each amount, the header total minus the sum over the items
' into the difference boxes. The Executar button may first run a server-side distribution, then
' saves only when every difference is zero, and finally runs the tax and total procedures.
Option Explicit On

Imports System.Data.SqlClient
Imports ADODB.ConnectionModeEnum
Imports ADODB.CursorLocationEnum
Imports ADODB.CursorTypeEnum
Imports ADODB.LockTypeEnum

''' <summary>
''' Everything here branches on frm_Chamou. With "frm_NotaFiscal_Entrada" the form works on
''' TBL_COMPRAS_NOTAFISCAL_ENTRADA and its items, keyed by CD_ENTRADA. With "frm_Outras_Notas" it
''' works on TBL_NOTAS_EMITIDAS and its items, keyed by CD_NOTA. Both take the key from the caller's
''' lbl_Cod label, and any other value skips every Select Case branch.
''' </summary>
Public Class frm_NotaFiscal_Entrada_Valores_Rateados

    ' The file imports enum types, which bring Enum.Format into scope; this keeps Format bound to Strings.Format.
    Private Shared Function Format(Expression As Object, Optional Style As String = "") As String
        Return Strings.Format(Expression, Style)
    End Function

    ''' <summary>
    ''' Text form of the grid row index, captured when the user types in a cell or clicks the grid
    ''' after editing.
    ''' </summary>
    Dim Index As String = "" ' Variável de recebimento do Índice do Grid
    ''' <summary>
    ''' Set by the cell key filter and cleared at the start of Grid_Validar_Valores. The grid click
    ''' and end-of-edit handlers only recompute the differences while it is True, so plain
    ''' navigation does not trigger a recalculation.
    ''' </summary>
    Dim Editou As Boolean = False
    Dim Click_Grid As Boolean = False
    ''' <summary>
    ''' Raw decimal-places setting read in Load; only the strings "0" through "7" change
    ''' Formato_Casas_Decimais.
    ''' </summary>
    Dim Casas_Decimais As String = ""
    ''' <summary>
    ''' Pattern passed to Format for every header box, difference box and grid amount. It stays at
    ''' two decimals until Load replaces it, and it is kept if the setting falls outside 0 to 7.
    ''' </summary>
    Dim Formato_Casas_Decimais As String = "###0.00"


    ''' <summary>
    ''' Runs after Load, so Formato_Casas_Decimais is already set. Alinha_Header must come before
    ''' Pesquisar because it turns off AutoGenerateColumns before the grid is bound.
    ''' Carrega_Totais_Cabecalho runs before the query so the read-only flags land on the designer
    ''' columns, and Formatar_Grid runs last because it needs the bound rows.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Valores_Rateados_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Alinha_Header()
            Carrega_Totais_Cabecalho()
            Pesquisar()
            Formatar_Grid()

        Catch ex As Exception
            ' Every handler in this form reports failures through Trata_Erros, passing the message
            ' plus the method name, and does not rethrow.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes button icons from the main form's shared image list by fixed position, so the indexes
    ''' depend on the order of images in frm_Principal.img_Menus.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises every header total box and difference box of the active caller. Any text that
    ''' IsNumeric rejects, including an empty box, becomes 0, and then each value is rewritten with
    ''' Formato_Casas_Decimais. With "####0.000", a box holding twelve and a half becomes 12.500 and
    ''' an empty box becomes 0.000. Grid_Validar_Valores and Verifica_Edicao_Grid rely on this so
    ''' their CDbl calls on these boxes do not fail.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            ' DoEvents lets the status bar repaint before the formatting work.
            Application.DoEvents()
            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    ' Zero-filling must come before the Format block below, because CDbl throws on
                    ' non-numeric text.
                    If Not IsNumeric(ed_VlFreteAp.Text) Then ed_VlFreteAp.Text = CStr(0)
                    If Not IsNumeric(ed_VlFreteNF.Text) Then ed_VlFreteNF.Text = CStr(0)
                    If Not IsNumeric(ed_VlDesconto.Text) Then ed_VlDesconto.Text = CStr(0)
                    If Not IsNumeric(ed_VlOutras_Despesas.Text) Then ed_VlOutras_Despesas.Text = CStr(0)
                    If Not IsNumeric(ed_VlOutros.Text) Then ed_VlOutros.Text = CStr(0)
                    If Not IsNumeric(ed_VlSeguro.Text) Then ed_VlSeguro.Text = CStr(0)

                    If Not IsNumeric(ed_VlFreteAp_Dif.Text) Then ed_VlFreteAp_Dif.Text = CStr(0)
                    If Not IsNumeric(ed_VlFreteNF_Dif.Text) Then ed_VlFreteNF_Dif.Text = CStr(0)
                    If Not IsNumeric(ed_VlDesconto_Dif.Text) Then ed_VlDesconto_Dif.Text = CStr(0)
                    If Not IsNumeric(ed_VlOutras_Despesas_Dif.Text) Then ed_VlOutras_Despesas_Dif.Text = CStr(0)
                    If Not IsNumeric(ed_VlOutros_Dif.Text) Then ed_VlOutros_Dif.Text = CStr(0)
                    If Not IsNumeric(ed_VlSeguro_Dif.Text) Then ed_VlSeguro_Dif.Text = CStr(0)

                    ed_VlFreteAp.Text = Format(CDbl(ed_VlFreteAp.Text), Formato_Casas_Decimais)
                    ed_VlFreteNF.Text = Format(CDbl(ed_VlFreteNF.Text), Formato_Casas_Decimais)
                    ed_VlDesconto.Text = Format(CDbl(ed_VlDesconto.Text), Formato_Casas_Decimais)
                    ed_VlOutras_Despesas.Text = Format(CDbl(ed_VlOutras_Despesas.Text), Formato_Casas_Decimais)
                    ed_VlOutros.Text = Format(CDbl(ed_VlOutros.Text), Formato_Casas_Decimais)
                    ed_VlSeguro.Text = Format(CDbl(ed_VlSeguro.Text), Formato_Casas_Decimais)

                    ed_VlFreteAp_Dif.Text = Format(CDbl(ed_VlFreteAp_Dif.Text), Formato_Casas_Decimais)
                    ed_VlFreteNF_Dif.Text = Format(CDbl(ed_VlFreteNF_Dif.Text), Formato_Casas_Decimais)
                    ed_VlDesconto_Dif.Text = Format(CDbl(ed_VlDesconto_Dif.Text), Formato_Casas_Decimais)
                    ed_VlOutras_Despesas_Dif.Text = Format(CDbl(ed_VlOutras_Despesas_Dif.Text), Formato_Casas_Decimais)
                    ed_VlOutros_Dif.Text = Format(CDbl(ed_VlOutros_Dif.Text), Formato_Casas_Decimais)
                    ed_VlSeguro_Dif.Text = Format(CDbl(ed_VlSeguro_Dif.Text), Formato_Casas_Decimais)

                Case "frm_Outras_Notas"

                    ' Same two passes for the second caller's boxes. These are separate controls
                    ' and include FOB freight in place of other expenses.
                    If Not IsNumeric(ed_VlFreteAp_Outras_NF.Text) Then ed_VlFreteAp_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlFrete_Outras_NF.Text) Then ed_VlFrete_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlDesconto_Outras_NF.Text) Then ed_VlDesconto_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlFreteFOB_Outras_NF.Text) Then ed_VlFreteFOB_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlOutros_Outras_NF.Text) Then ed_VlOutros_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlSeguro_Outras_NF.Text) Then ed_VlSeguro_Outras_NF.Text = CStr(0)

                    If Not IsNumeric(ed_VlFreteAp_Dif_Outras_NF.Text) Then ed_VlFreteAp_Dif_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlFrete_Dif_Outras_NF.Text) Then ed_VlFrete_Dif_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlDesconto_Dif_Outras_NF.Text) Then ed_VlDesconto_Dif_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlFreteFOB_Dif_Outras_NF.Text) Then ed_VlFreteFOB_Dif_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlOutros_Dif_Outras_NF.Text) Then ed_VlOutros_Dif_Outras_NF.Text = CStr(0)
                    If Not IsNumeric(ed_VlSeguro_Dif_Outras_NF.Text) Then ed_VlSeguro_Dif_Outras_NF.Text = CStr(0)

                    ed_VlFreteAp_Outras_NF.Text = Format(CDbl(ed_VlFreteAp_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlFrete_Outras_NF.Text = Format(CDbl(ed_VlFrete_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlDesconto_Outras_NF.Text = Format(CDbl(ed_VlDesconto_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlFreteFOB_Outras_NF.Text = Format(CDbl(ed_VlFreteFOB_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlOutros_Outras_NF.Text = Format(CDbl(ed_VlOutros_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlSeguro_Outras_NF.Text = Format(CDbl(ed_VlSeguro_Outras_NF.Text), Formato_Casas_Decimais)

                    ed_VlFreteAp_Dif_Outras_NF.Text = Format(CDbl(ed_VlFreteAp_Dif_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlFrete_Dif_Outras_NF.Text = Format(CDbl(ed_VlFrete_Dif_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlDesconto_Dif_Outras_NF.Text = Format(CDbl(ed_VlDesconto_Dif_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlFreteFOB_Dif_Outras_NF.Text = Format(CDbl(ed_VlFreteFOB_Dif_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlOutros_Dif_Outras_NF.Text = Format(CDbl(ed_VlOutros_Dif_Outras_NF.Text), Formato_Casas_Decimais)
                    ed_VlSeguro_Dif_Outras_NF.Text = Format(CDbl(ed_VlSeguro_Dif_Outras_NF.Text), Formato_Casas_Decimais)
            End Select


            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the item grid to a fresh DataSet filled with the SQL from MontaSqlPesquisa. Each
    ''' call replaces the previous binding, so values edited in the old grid are no longer shown. It
    ''' runs at Shown and again from RecalcularValores after the server distribution has rewritten
    ''' the item rows.
    ''' </summary>
    Private Sub Pesquisar()
        Try
            Dim Dt_Table_Itens As New DataSet
            Dim bsGrid_Itens As New BindingSource
            Dim Sql As String = ""

            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    Loading_Inicia(False)
                    ' The next lines look the table up by this name, so Set_Data_Pesquisa must
                    ' create it in the DataSet under exactly that name.
                    Set_Data_Pesquisa(Me.MontaSqlPesquisa(frm_Chamou), Dt_Table_Itens, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS", 0)
                    bsGrid_Itens.DataSource = Dt_Table_Itens
                    bsGrid_Itens.DataMember = Dt_Table_Itens.Tables("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS").TableName
                    dgv_Pesquisa.DataSource = bsGrid_Itens

                    ' An empty result only shows a message; the form stays open with an empty
                    ' grid, and any later difference calculation returns the full header totals.
                    If dgv_Pesquisa.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Pesquisa.Focus()
                    End If
                Case "frm_Outras_Notas"
                    Loading_Inicia(False)
                    Set_Data_Pesquisa(Me.MontaSqlPesquisa(frm_Chamou), Dt_Table_Itens, "TBL_NOTAS_EMITIDAS_ITENS", 0)
                    bsGrid_Itens.DataSource = Dt_Table_Itens
                    bsGrid_Itens.DataMember = Dt_Table_Itens.Tables("TBL_NOTAS_EMITIDAS_ITENS").TableName
                    dgv_Pesquisa.DataSource = bsGrid_Itens

                    If dgv_Pesquisa.RowCount = 0 Then
                        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
                    Else
                        dgv_Pesquisa.Focus()
                    End If

            End Select

            Loading_Fim(False)
            Sql = ""

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the item query for the given caller and returns an empty string for any other name.
    ''' The second query aliases VL_OUTRAS to VL_OUTROS and VL_DESCONTO_RATEADO to VL_DESCONTO, so
    ''' both item tables fill grid columns with the same names. btn_Executar maps them back when
    ''' saving.
    ''' </summary>
    Private Function MontaSqlPesquisa(ByVal nomeFormularioOrigem As String) As String
        Dim sql As New Text.StringBuilder

        Select Case nomeFormularioOrigem
            Case "frm_NotaFiscal_Entrada"
                sql.AppendLine("SELECT CD_ITEM,")
                sql.AppendLine("       CD_CME,")
                sql.AppendLine("       CD_MATERIAL,")
                sql.AppendLine("       DS_MATERIAL,")
                sql.AppendLine("       VL_FRETENF,")
                sql.AppendLine("       VL_FRETEAP,")
                sql.AppendLine("       VL_OUTRAS_DESPESAS,")
                sql.AppendLine("       VL_SEGURO,")
                sql.AppendLine("       VL_OUTROS,")
                sql.AppendLine("       VL_DESCONTO")

                sql.AppendLine(" FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS")
                ' The key is concatenated straight from the caller's label text, so that label
                ' must hold the numeric code of the open document when this form is shown.
                sql.AppendLine("WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text & " ")
                ' Whatever text this function returns is placed after the key condition and before
                ' ORDER BY, so it has to be empty or a clause that continues the WHERE.
                sql.AppendLine(Funcoes.ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios())
                ' Ordering by CD_ITEM fixes the row order that the save loops later walk.
                sql.AppendLine(" ORDER BY CD_ITEM ")
            Case "frm_Outras_Notas"
                sql.AppendLine("SELECT CD_ITEM,")
                sql.AppendLine("       CD_CME,")
                sql.AppendLine("       CD_MATERIAL,")
                sql.AppendLine("       DS_MATERIAL,")
                sql.AppendLine("       VL_FRETE_FOB,")
                sql.AppendLine("       VL_FRETE,")
                sql.AppendLine("       VL_FRETEAP,")
                sql.AppendLine("       VL_OUTRAS AS VL_OUTROS,")
                sql.AppendLine("       VL_SEGURO,")
                sql.AppendLine("       VL_DESCONTO_RATEADO AS VL_DESCONTO")

                sql.AppendLine(" FROM DBO.TBL_NOTAS_EMITIDAS_ITENS")
                sql.AppendLine("WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & " ")
                sql.AppendLine(Funcoes.ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios())
                sql.AppendLine(" ORDER BY CD_ITEM ")
        End Select

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Reads the header-level totals of the open document into the upper text boxes. It then
    ''' normalises them through Formata_Campos and locks the grid columns whose total is zero via
    ''' Verifica_Edicao_Grid. Only the current record after Requery is read, and the recordset is
    ''' closed in Finally whether or not reading succeeded.
    ''' </summary>
    Private Sub Carrega_Totais_Cabecalho()
        Dim RecordTotal As New ADODB.Recordset
        Try
            Dim Sql As String = ""

            Loading_Inicia(False)

            With RecordTotal
                ' Client-side cursor on the shared connection CnBanco, which Abrir_RecordSet then
                ' opens with the query text.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    ' Each query selects the six header amounts its branch reads below; only the
                    ' second includes FOB freight, and only the first includes other expenses.
                    Sql = "SELECT VL_FRETEAP, VL_FRETENF, VL_DESCONTO, VL_OUTRAS, VL_SEGURO, VL_OUTRAS_DESPESAS FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text & ")"
                Case "frm_Outras_Notas"
                    Sql = "SELECT VL_FRETEAP, VL_FRETE_FOB, VL_FRETE, VL_DESCONTO, VL_OUTRAS, VL_SEGURO FROM DBO.TBL_NOTAS_EMITIDAS WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ")"
            End Select

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecordTotal, Sql)
            Sql = ""

            With RecordTotal
                ' Requery re-runs the command, so the fields read below reflect the database at
                ' this moment.
                .Requery()

                Select Case frm_Chamou
                    Case "frm_NotaFiscal_Entrada"
                        ed_VlFreteAp.Text = !VL_FRETEAP.Value
                        ed_VlFreteNF.Text = !VL_FRETENF.Value
                        ed_VlDesconto.Text = !VL_DESCONTO.Value
                        ed_VlOutras_Despesas.Text = !VL_OUTRAS_DESPESAS.Value
                        ' The header's VL_OUTRAS feeds the box that Grid_Validar_Valores compares
                        ' with the items' VL_OUTROS column.
                        ed_VlOutros.Text = !VL_OUTRAS.Value
                        ed_VlSeguro.Text = !VL_SEGURO.Value
                    Case "frm_Outras_Notas"
                        ed_VlFreteAp_Outras_NF.Text = !VL_FRETEAP.Value
                        ed_VlFrete_Outras_NF.Text = !VL_FRETE.Value
                        ed_VlDesconto_Outras_NF.Text = !VL_DESCONTO.Value
                        ed_VlFreteFOB_Outras_NF.Text = !VL_FRETE_FOB.Value
                        ed_VlOutros_Outras_NF.Text = !VL_OUTRAS.Value
                        ed_VlSeguro_Outras_NF.Text = !VL_SEGURO.Value
                End Select


            End With

            ' Formatting must happen before Verifica_Edicao_Grid, whose CDbl calls would fail on
            ' an empty or non-numeric box.
            Formata_Campos()

            Verifica_Edicao_Grid()

            Loading_Fim(False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            If RecordTotal.State = ADODB.ObjectStateEnum.adStateOpen Then RecordTotal.Close()
        End Try
    End Sub

    ''' <summary>
    ''' A header total equal to zero makes the matching grid column read-only, so nothing can be
    ''' distributed for that amount. A non-zero total leaves the column as it was, since this method
    ''' never sets ReadOnly back to False. Example: if the header has insurance 0.00 and discount
    ''' 15.00, only VL_SEGURO is locked.
    ''' </summary>
    Private Sub Verifica_Edicao_Grid()
        Try
            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    If CDbl(ed_VlFreteAp.Text) = 0 Then dgv_Pesquisa.Columns("VL_FRETEAP").ReadOnly = True
                    If CDbl(ed_VlFreteNF.Text) = 0 Then dgv_Pesquisa.Columns("VL_FRETENF").ReadOnly = True
                    If CDbl(ed_VlDesconto.Text) = 0 Then dgv_Pesquisa.Columns("VL_DESCONTO").ReadOnly = True
                    If CDbl(ed_VlOutras_Despesas.Text) = 0 Then dgv_Pesquisa.Columns("VL_OUTRAS_DESPESAS").ReadOnly = True
                    If CDbl(ed_VlOutros.Text) = 0 Then dgv_Pesquisa.Columns("VL_OUTROS").ReadOnly = True
                    If CDbl(ed_VlSeguro.Text) = 0 Then dgv_Pesquisa.Columns("VL_SEGURO").ReadOnly = True
                Case "frm_Outras_Notas"
                    If CDbl(ed_VlFreteAp_Outras_NF.Text) = 0 Then dgv_Pesquisa.Columns("VL_FRETEAP").ReadOnly = True
                    If CDbl(ed_VlFrete_Outras_NF.Text) = 0 Then dgv_Pesquisa.Columns("VL_FRETE").ReadOnly = True
                    If CDbl(ed_VlDesconto_Outras_NF.Text) = 0 Then dgv_Pesquisa.Columns("VL_DESCONTO").ReadOnly = True
                    If CDbl(ed_VlFreteFOB_Outras_NF.Text) = 0 Then dgv_Pesquisa.Columns("VL_FRETE_FOB").ReadOnly = True
                    If CDbl(ed_VlOutros_Outras_NF.Text) = 0 Then dgv_Pesquisa.Columns("VL_OUTROS").ReadOnly = True
                    If CDbl(ed_VlSeguro_Outras_NF.Text) = 0 Then dgv_Pesquisa.Columns("VL_SEGURO").ReadOnly = True
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the two amount columns specific to the active caller, hides the other caller's two,
    ''' aligns the headers and turns off AutoGenerateColumns. Every column named here must exist in
    ''' the designer grid for both callers, because hidden columns are still addressed by name.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    dgv_Pesquisa.Columns("VL_FRETENF").Visible = True
                    dgv_Pesquisa.Columns("VL_OUTRAS_DESPESAS").Visible = True

                    dgv_Pesquisa.Columns("VL_FRETE_FOB").Visible = False
                    dgv_Pesquisa.Columns("VL_FRETE").Visible = False
                Case "frm_Outras_Notas"
                    dgv_Pesquisa.Columns("VL_FRETE_FOB").Visible = True
                    dgv_Pesquisa.Columns("VL_FRETE").Visible = True

                    dgv_Pesquisa.Columns("VL_FRETENF").Visible = False
                    dgv_Pesquisa.Columns("VL_OUTRAS_DESPESAS").Visible = False
            End Select


            dgv_Pesquisa.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("DS_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Pesquisa.Columns("VL_FRETENF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_FRETEAP").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_SEGURO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_OUTROS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_OUTRAS_DESPESAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_FRETE_FOB").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("VL_OUTRAS_DESPESAS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Turned off before Pesquisar binds data, so binding fills the designer columns
            ' instead of adding generated ones.
            dgv_Pesquisa.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured exit key to the form, so the button behaves like pressing that key.
    ''' Busca_Descricao_Tecla turns the Cd_Sair code into the SendKeys key name placed inside the
    ''' braces.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Valores_Rateados_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Cd_Sair is compared as a Keys value, and the key is ignored here while Shift is
            ' held.
            If e.KeyCode = CType(Cd_Sair, Keys) And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Valores_Rateados_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' The character code is compared with Keys values because Enter and Escape share their
            ' numbers (13 and 27) with the carriage-return and escape characters. Enter moves
            ' focus through Enter_Tab, and Escape closes the form.
            Select Case (Asc(e.KeyChar))
                Case Keys.Enter
                    Enter_Tab(Me, e)
                Case Keys.Escape
                    Me.Close()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form before Shown: icons, menu tips and saved settings, then the caller's
    ''' panel, the decimal pattern and the initial distribution option. The Shown sequence reads
    ''' everything set here, so this setup has to stay in Load.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Valores_Rateados_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)

            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    ' Exactly one of the two panels is visible, chosen by the caller.
                    Panel1.Visible = True
                    Panel2.Visible = False
                Case "frm_Outras_Notas"
                    Panel1.Visible = False
                    Panel2.Visible = True
            End Select

            ' The decimal-places setting comes from the company/branch row selected by
            ' Codigo_Empresa and Codigo_Filial.
            Casas_Decimais = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CASAS_DECIMAIS_VALOR_UNITARIO_ENTRADA", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            ' Each setting value n maps to a pattern with n zeros after the point. For example,
            ' "4" gives "#####0.0000", so three and a half is shown as 3.5000 and zero as 0.0000.
            ' "0" gives "#0", which rounds to whole numbers.
            Select Case Casas_Decimais
                Case CStr(0)
                    Formato_Casas_Decimais = "#0"
                Case CStr(1)
                    Formato_Casas_Decimais = "##0.0"
                Case CStr(2)
                    Formato_Casas_Decimais = "###0.00"
                Case CStr(3)
                    Formato_Casas_Decimais = "####0.000"
                Case CStr(4)
                    Formato_Casas_Decimais = "#####0.0000"
                Case CStr(5)
                    Formato_Casas_Decimais = "######0.00000"
                Case CStr(6)
                    Formato_Casas_Decimais = "#######0.000000"
                Case CStr(7)
                    Formato_Casas_Decimais = "########0.0000000"
            End Select
            ' The combo starts at the company's stored distribution option. Its index is later
            ' passed to the distribution procedures, and index 2 makes btn_Executar skip them.
            cmbOpcoesRateio.SelectedIndex = retornarValorConsulta(Of Integer)(String.Format("select NR_FORMA_RATEIO_FRETE_NF_ENTRADA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = {0}", Codigo_Empresa), 0, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' After an edit, clicking the grid recomputes everything: Formatar_Grid rewrites every cell,
    ''' then Grid_Validar_Valores refreshes the differences and clears Editou. Without an edit, the
    ''' click does nothing.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        Try
            If Editou = False Then
                Exit Sub
            Else
                Index = CStr(dgv_Pesquisa.CurrentRow.Index)
                Formatar_Grid()
                Grid_Validar_Valores()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        Try
            ' The grid reuses its editing control across cells, so the handler is removed before
            ' it is added to keep a single subscription. Removing a handler that is not attached
            ' has no effect.
            RemoveHandler e.Control.KeyPress, AddressOf Grid_Validar_Valores_KEyPress
            AddHandler e.Control.KeyPress, AddressOf Grid_Validar_Valores_KEyPress

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For every row, the active caller's six amount columns get DBNull or non-numeric values
    ''' replaced by the text "0,00", and each value is then rewritten through Format with
    ''' Formato_Casas_Decimais. The rounding is therefore applied to the grid values themselves, not
    ''' only to their display, and those rounded values are what the save writes. Example with the
    ''' two-decimal pattern: 7.456 becomes 7.46.
    ''' </summary>
    Public Sub Formatar_Grid()
        Try
            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    For I As Integer = 0 To dgv_Pesquisa.RowCount - 1
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value = "0,00"

                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value = "0,00"

                        dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value), Formato_Casas_Decimais)
                    Next

                ' Same three passes over the other-notes columns, where VL_FRETE and VL_FRETE_FOB
                ' take the place of VL_FRETENF and VL_OUTRAS_DESPESAS.
                Case "frm_Outras_Notas"
                    For I As Integer = 0 To dgv_Pesquisa.RowCount - 1
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value = "0,00"
                        If IsDBNull(dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value = "0,00"

                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value = "0,00"
                        If Not IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value) Then dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value = "0,00"

                        dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value), Formato_Casas_Decimais)
                        dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value = Format(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value), Formato_Casas_Decimais)
                    Next
            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For each of the six amounts, starts from the header total, subtracts every row's numeric
    ''' grid value and writes the remainder to the matching difference box; a zero remainder means
    ''' the items add up to the header. Example: header freight 100.00 with rows 30.00, 30.00 and
    ''' 40.00 gives 0.00. Rows 30.00, 30.00 and 30.00 give 10.00, and btn_Executar then refuses to
    ''' save.
    ''' </summary>
    Public Sub Grid_Validar_Valores()
        Try
            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    Editou = False
                    Dim VlFreteDif As String = CStr(0)
                    Dim VlFreteApDif As String = CStr(0)
                    Dim VlSeguroDif As String = CStr(0)
                    Dim VlOutrosDif As String = CStr(0)
                    Dim VlDescontoDif As String = CStr(0)
                    Dim VloutrasDespesasDif As String = CStr(0)

                    ed_VlFreteNF_Dif.Text = CStr(0)
                    ed_VlFreteAp_Dif.Text = CStr(0)
                    ed_VlSeguro_Dif.Text = CStr(0)
                    ed_VlOutros_Dif.Text = CStr(0)
                    ed_VlDesconto_Dif.Text = CStr(0)
                    ed_VlOutras_Despesas_Dif.Text = CStr(0)

                    ' Normalises the header boxes before they are read with CDbl below, so an
                    ' empty or non-numeric header counts as zero.
                    Formata_Campos()

                    ' The running remainders are kept as strings and converted with CDbl at each
                    ' step; the arithmetic itself is done in Double.
                    VlFreteDif = CStr(CDbl(ed_VlFreteNF.Text))
                    VlFreteApDif = CStr(CDbl(ed_VlFreteAp.Text))
                    VlSeguroDif = CStr(CDbl(ed_VlSeguro.Text))
                    VlOutrosDif = CStr(CDbl(ed_VlOutros.Text))
                    VlDescontoDif = CStr(CDbl(ed_VlDesconto.Text))
                    VloutrasDespesasDif = CStr(CDbl(ed_VlOutras_Despesas.Text))

                    ' Cells that fail IsNumeric are skipped, so they count as zero in the sum.
                    For I As Integer = 0 To dgv_Pesquisa.RowCount - 1
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value) Then VlFreteDif = CStr(CDbl(VlFreteDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value) Then VlFreteApDif = CStr(CDbl(VlFreteApDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value) Then VlSeguroDif = CStr(CDbl(VlSeguroDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value) Then VlOutrosDif = CStr(CDbl(VlOutrosDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value) Then VlDescontoDif = CStr(CDbl(VlDescontoDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value) Then VloutrasDespesasDif = CStr(CDbl(VloutrasDespesasDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value))
                    Next

                    ed_VlFreteNF_Dif.Text = Format(CDbl(VlFreteDif), Formato_Casas_Decimais)
                    ed_VlFreteAp_Dif.Text = Format(CDbl(VlFreteApDif), Formato_Casas_Decimais)
                    ed_VlSeguro_Dif.Text = Format(CDbl(VlSeguroDif), Formato_Casas_Decimais)
                    ed_VlOutros_Dif.Text = Format(CDbl(VlOutrosDif), Formato_Casas_Decimais)
                    ed_VlDesconto_Dif.Text = Format(CDbl(VlDescontoDif), Formato_Casas_Decimais)
                    ed_VlOutras_Despesas_Dif.Text = Format(CDbl(VloutrasDespesasDif), Formato_Casas_Decimais)

                    Formata_Campos()

                Case "frm_Outras_Notas"
                    Editou = False
                    Dim VlFreteDif As String = CStr(0)
                    Dim VlFreteApDif As String = CStr(0)
                    Dim VlSeguroDif As String = CStr(0)
                    Dim VlOutrosDif As String = CStr(0)
                    Dim VlDescontoDif As String = CStr(0)
                    Dim VloutrasDespesasDif As String = CStr(0)

                    ed_VlFreteNF_Dif.Text = CStr(0)
                    ed_VlFreteAp_Dif.Text = CStr(0)
                    ed_VlSeguro_Dif.Text = CStr(0)
                    ed_VlOutros_Dif.Text = CStr(0)
                    ed_VlDesconto_Dif.Text = CStr(0)
                    ed_VlOutras_Despesas_Dif.Text = CStr(0)

                    Formata_Campos()

                    ' In this branch VloutrasDespesasDif carries the FOB freight total, and its
                    ' result goes to the FOB difference box.
                    VlFreteDif = CStr(CDbl(ed_VlFrete_Outras_NF.Text))
                    VlFreteApDif = CStr(CDbl(ed_VlFreteAp_Outras_NF.Text))
                    VlSeguroDif = CStr(CDbl(ed_VlSeguro_Outras_NF.Text))
                    VlOutrosDif = CStr(CDbl(ed_VlOutros_Outras_NF.Text))
                    VlDescontoDif = CStr(CDbl(ed_VlDesconto_Outras_NF.Text))
                    VloutrasDespesasDif = CStr(CDbl(ed_VlFreteFOB_Outras_NF.Text))

                    For I As Integer = 0 To dgv_Pesquisa.RowCount - 1
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value) Then VlFreteDif = CStr(CDbl(VlFreteDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value) Then VlFreteApDif = CStr(CDbl(VlFreteApDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value) Then VlSeguroDif = CStr(CDbl(VlSeguroDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value) Then VlOutrosDif = CStr(CDbl(VlOutrosDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value) Then VlDescontoDif = CStr(CDbl(VlDescontoDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value))
                        If IsNumeric(dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value) Then VloutrasDespesasDif = CStr(CDbl(VloutrasDespesasDif) - CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value))
                    Next

                    ed_VlFrete_Dif_Outras_NF.Text = Format(CDbl(VlFreteDif), Formato_Casas_Decimais)
                    ed_VlFreteAp_Dif_Outras_NF.Text = Format(CDbl(VlFreteApDif), Formato_Casas_Decimais)
                    ed_VlSeguro_Dif_Outras_NF.Text = Format(CDbl(VlSeguroDif), Formato_Casas_Decimais)
                    ed_VlOutros_Dif_Outras_NF.Text = Format(CDbl(VlOutrosDif), Formato_Casas_Decimais)
                    ed_VlDesconto_Dif_Outras_NF.Text = Format(CDbl(VlDescontoDif), Formato_Casas_Decimais)
                    ed_VlFreteFOB_Dif_Outras_NF.Text = Format(CDbl(VloutrasDespesasDif), Formato_Casas_Decimais)

                    Formata_Campos()
            End Select


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento:  " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Filters each character typed into a grid cell: NumerosD receives the character code and the
    ''' editor's current text, and the code it returns replaces the typed character. It also records
    ''' the row and sets Editou, which enables the recalculation in the click and end-edit handlers.
    ''' </summary>
    Sub Grid_Validar_Valores_KEyPress(sender As Object, e As KeyPressEventArgs)
        Try
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
            Index = CStr(dgv_Pesquisa.CurrentRow.Index)
            Editou = True

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the distribution. Unless option index 2 is selected, the server procedure first
    ''' recomputes the per-item values, the grid is reloaded and the differences are refreshed; with
    ''' index 2, the values as typed are checked. Any non-zero difference stops the save with a
    ''' message before anything is written. Then each row is updated and its taxes recalculated, and
    ''' the document totals procedure runs last.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            If cmbOpcoesRateio.SelectedIndex <> 2 Then
                RecalcularValores()
                Formatar_Grid()
                Grid_Validar_Valores()
            End If

            Select Case frm_Chamou
                Case "frm_NotaFiscal_Entrada"
                    ' Differences are compared with exactly zero after formatting. A remainder
                    ' that rounds to zero under the decimal pattern passes, and anything else,
                    ' even one unit in the last decimal, blocks the save.
                    If CDbl(ed_VlFreteNF_Dif.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlFreteAp_Dif.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlSeguro_Dif.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlOutros_Dif.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlDesconto_Dif.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlOutras_Despesas_Dif.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    ' Reformats the grid again so the values written are the rounded ones shown to
                    ' the user.
                    Formatar_Grid()

                    For I As Integer = 0 To dgv_Pesquisa.RowCount - 1

                        ' Each row is matched by document code, CD_ITEM and CD_MATERIAL. CDbl
                        ' followed by the implicit conversion to text gives the number in the
                        ' current culture, and replacing the comma with a dot yields a SQL decimal
                        ' literal; for example, 12,35 becomes 12.35.
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS SET VL_FRETENF = " & Replace((CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETENF").Value)), ",", ".") & ", " & _
                                        "VL_FRETEAP = " & Replace((CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value)), ",", ".") & " , " & _
                                        "VL_SEGURO = " & Replace(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value), ",", ".") & ", " & _
                                        "VL_OUTROS = " & Replace(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value), ",", ".") & ", " & _
                                        "VL_DESCONTO = " & Replace(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value), ",", ".") & ", " & _
                                        "VL_OUTRAS_DESPESAS = " & Replace((CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTRAS_DESPESAS").Value)), ",", ".") & "  " & _
                                        "WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text & " AND " & _
                                        "CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & " AND CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value)

                        ' The per-item tax procedure runs right after its row is updated, with the
                        ' document, item, CD_CME and material codes read from the grid.
                        CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA " & frm_NotaFiscal_Entrada.lbl_Cod.Text & ", " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ", " _
                                & dgv_Pesquisa.Rows(I).Cells("CD_CME").Value & ", " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value)
                    Next

                    ' The totals procedure runs once, after every item has been updated and taxed.
                    CnBanco.Execute("EXEC SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA " & frm_NotaFiscal_Entrada.lbl_Cod.Text)

                    MsgBox("VALORES ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

                Case "frm_Outras_Notas"
                    If CDbl(ed_VlFrete_Dif_Outras_NF.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlFreteAp_Dif_Outras_NF.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlSeguro_Dif_Outras_NF.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlOutros_Dif_Outras_NF.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlDesconto_Dif_Outras_NF.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    If CDbl(ed_VlFreteFOB_Dif_Outras_NF.Text) <> 0 Then
                        MsgBox("Existe diferença entre o total dos valores digitados e o valor informado na nota!", vbInformation, My.Application.Info.Title)
                        Exit Sub
                    End If

                    Formatar_Grid()

                    For I As Integer = 0 To dgv_Pesquisa.RowCount - 1

                        ' Same per-row update for the other-notes items. It writes the grid's
                        ' VL_OUTROS back to VL_OUTRAS and VL_DESCONTO to VL_DESCONTO_RATEADO,
                        ' reversing the aliases in MontaSqlPesquisa.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_FRETE = " & Replace((CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETE").Value)), ",", ".") & ", " & _
                            "VL_FRETEAP = " & Replace((CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETEAP").Value)), ",", ".") & " , " & _
                                        "VL_SEGURO = " & Replace(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_SEGURO").Value), ",", ".") & ", " & _
                            "VL_OUTRAS = " & Replace(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_OUTROS").Value), ",", ".") & ", " & _
                                        "VL_DESCONTO_RATEADO = " & Replace(CDbl(dgv_Pesquisa.Rows(I).Cells("VL_DESCONTO").Value), ",", ".") & ", " & _
                            "VL_FRETE_FOB = " & Replace((CDbl(dgv_Pesquisa.Rows(I).Cells("VL_FRETE_FOB").Value)), ",", ".") & "  " & _
                                        "WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & " AND " & _
                                        "CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & " AND CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value)

                        CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text & ", " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ", " _
                                & dgv_Pesquisa.Rows(I).Cells("CD_CME").Value & ", " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value)

                        ' GravarMD5 receives the same row filter as the update plus the table
                        ' name, once per saved item after its taxes are recalculated.
                        GravarMD5($"CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text} AND CD_ITEM = {dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value} AND CD_MATERIAL = {dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value}", "TBL_NOTAS_EMITIDAS_ITENS", "")
                    Next

                    ' The rounding procedures run once for the whole note, after every item row
                    ' has been written.
                    CnBanco.Execute("EXEC SP_ARREDONDA_TBL_NOTAS_EMITIDAS_VL_BASE_ICMS  " & frm_Outras_Notas.lbl_Cod.Text)
                    CnBanco.Execute("EXEC SP_ARREDONDA_TBL_NOTAS_EMITIDAS_VL_FRETE " & frm_Outras_Notas.lbl_Cod.Text)
                    CnBanco.Execute("EXEC SP_ARREDONDA_TBL_NOTAS_EMITIDAS_ITENS_VL_DESCONTO " & frm_Outras_Notas.lbl_Cod.Text)
                    CnBanco.Execute("EXEC SP_ARREDONDA_TBL_NOTAS_EMITIDAS_VL_OUTRAS " & frm_Outras_Notas.lbl_Cod.Text)
                    CnBanco.Execute("EXEC SP_ARREDONDA_TBL_NOTAS_EMITIDAS_VL_SEGURO " & frm_Outras_Notas.lbl_Cod.Text)

                    ' The tax procedure runs a second time for every item after the rounding
                    ' procedures, so the per-item taxes are recomputed on whatever those
                    ' procedures changed. The first pass, inside the loop above, ran before
                    ' rounding.
                    For I As Integer = 0 To dgv_Pesquisa.RowCount - 1
                        CnBanco.Execute("EXEC SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text & ", " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ", " _
                                & dgv_Pesquisa.Rows(I).Cells("CD_CME").Value & ", " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value)
                    Next

                    ' Note totals are recalculated last, after the second tax pass.
                    CnBanco.Execute("EXEC SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)

                    MsgBox("VALORES ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared caller variables, so whichever screen opens this form next must set
    ''' frm_Chamou again before it loads.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Valores_Rateados_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = ""
            frm_Chamou = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Returns early while the left or right mouse button is down, leaving a mouse-driven end of
    ''' edit to dgv_Pesquisa_Click. Otherwise, after a typed edit, it reformats the grid and
    ''' refreshes the differences.
    ''' </summary>
    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit
        Try
            If MouseButtons = MouseButtons.Right Then
                Exit Sub
            ElseIf MouseButtons = MouseButtons.Left Then
                Exit Sub
            End If

            If Editou = False Then
                Exit Sub
            Else
                Formatar_Grid()
                Grid_Validar_Valores()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the caller's distribution procedure with the document code and the combo's selected
    ''' index, then reloads the grid with Pesquisar so it shows the values the procedure wrote.
    ''' Errors are not caught here, so they reach btn_Executar_Click's handler and stop the save.
    ''' </summary>
    Private Sub RecalcularValores()
        If frm_Chamou = "frm_NotaFiscal_Entrada" Then
            CnBanco.Execute(String.Format("SP_RATEIO_CUSTO_COMPRAS_NOTAFISCAL_ENTRADA {0}, {1}", frm_NotaFiscal_Entrada.lbl_Cod.Text, cmbOpcoesRateio.SelectedIndex))
        End If
        If frm_Chamou = "frm_Outras_Notas" Then
            CnBanco.Execute(String.Format("SP_RATEIO_CUSTO_NOTAS_EMITIDAS {0}, {1}", frm_Outras_Notas.lbl_Cod.Text, cmbOpcoesRateio.SelectedIndex))
        End If
        Pesquisar()
    End Sub


End Class
