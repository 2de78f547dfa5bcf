' Applies a markup recalculation to the invoice entry shown on the form when the generate button
' is clicked. For each grid row whose X_GERAR cell is True, it writes the row's VL_MARKUP as the
' new sale price of that material and of any materials linked to it. When the entry item already
' has a positive minimum sale price, it then recomputes that minimum, either from a configured SQL
' rule or from cost and tax percentages. Each row also gets markup history records. If the row
' asks for it and the user agrees, the price table items of those materials are raised to the new
' price. Lookups go through Busca_Campo_Tabela and Abrir_RecordSet on CnBanco, and audit entries
' are written through CnBanco_Log only while that connection is open.
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports dalroLor.Validacoes
Imports dalroLor.Criptografia
Imports nMivorio.ModuloIntegracaoBigData.Modelo
Imports nMivorio.ModuloIntegracaoBigData.Servico
Imports System.Data.OleDb

Partial Public Class frm_Compras_Manutencao_Markup
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The checks at the top all run before any write. After the confirmation, rows are handled one
  ''' at a time in grid order, and each row's statements finish before the next row is read.
  ''' </summary>
  Private Sub btn_Gerar_Click(sender As Object, e As EventArgs) Handles btn_Gerar.Click
    Try
      ' Proceeds only when the invoice number in txt_NotaFiscal equals the text of
      ' lab_nota_confirma. A mismatch leaves silently, with no message.
      If Not (txt_NotaFiscal.Text = lab_nota_confirma.Text) Then Exit Sub

      ' An empty grid means there is nothing to process, so the handler returns before the status
      ' text changes or the question is asked.
      If dgv_Pesquisa.RowCount <= 0 Then Exit Sub

      ' The status text is set before the confirmation, so answering No leaves it showing.
      frm_Principal.st_Status.Text = "Aguarde... Carregando Produtos à Atualizar."
      ' DoEvents lets the status bar repaint while this handler keeps the UI thread busy. The same
      ' pair of lines comes before each slow step below.
      Application.DoEvents()

      ' Answering No exits before Loading_Inicia, so this path needs no matching Loading_Fim.
      If MsgBox("Confirma Atualizar Cálculo Markup?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

      ' Started here and ended by Loading_Fim once the loop over the grid completes.
      Loading_Inicia(False)

      ' Commits any cell still in edit mode, so the X_GERAR, VL_MARKUP and X_ATUALIZA_TBL_PREC
      ' values read in the loop include the user's last edit.
      dgv_Pesquisa.EndEdit()

      Dim cb As New OleDbCommandBuilder(Dt_Adapter)

      Dim registro As DataTable = Ds_Pesquisa.Tables(0).GetChanges

      Dim I As Integer = 0

      Dim st_data As String = Busca_DataHora_Servidor(4)
      Dim st_SQL As String = String.Empty
      ' These working variables live outside the loop, so any value not reassigned for a row keeps
      ' what the previous row left. For example, dbl_al_pis and dbl_al_cofins keep their last
      ' values when the item query returns no row, and st_porcentagem_lucro_minimo changes only
      ' inside the minimum-price block.
      Dim st_codigo_formulario As String = String.Empty
      Dim st_vl_custo As String = String.Empty
      Dim st_ds_regra_markup As String = String.Empty
      Dim st_ds_regra_markup_minimo As String = String.Empty
      Dim st_forma_calculo As String = String.Empty
      Dim st_vl_markup As String = String.Empty
      Dim st_porcentagem_lucro_minimo As String = String.Empty
      Dim st_vl_minimo_venda As String = String.Empty
      Dim dbl_vl_minimo_venda As Double = 0
      Dim dbl_al_icms_markup As Double = 0
      Dim dbl_al_pis As Double = 0
      Dim dbl_al_cofins As Double = 0
      Dim dbl_porcentagem_despesa_fixa As Double = 0
      Dim dbl_porcentagem_dividi As Double = 0
      Dim SQL_Produtos_Selecionados As String
      Dim st_ds_produtos As String = ""

      ' Set when at least one row is ticked, and checked after the loop to report that nothing was
      ' selected.
      Dim BL_Selecionado As Boolean = False

      ' Walks every grid row by index. Rows whose X_GERAR cell is not True are passed over without
      ' any database access.
      For I = 0 To dgv_Pesquisa.RowCount - 1
        If dgv_Pesquisa.Rows(I).Cells("X_GERAR").Value = True Then

          ' Highlights the row being processed. The highlight is cleared at the end of the row, or
          ' when the user declines the price table update.
          dgv_Pesquisa.Rows(I).Selected = True

          BL_Selecionado = True

          ' DS_REGRA_MARKUP is copied only when non-blank, so a blank cell leaves the previous
          ' row's text in st_ds_regra_markup.
          If Trim(dgv_Pesquisa.Rows(I).Cells("DS_REGRA_MARKUP").Value) <> "" Then
            st_ds_regra_markup = dgv_Pesquisa.Rows(I).Cells("DS_REGRA_MARKUP").Value
          End If

          ' Unlike the markup rule above, the minimum rule is cleared for blank cells. Its
          ' presence chooses between evaluating the rule in SQL and using the percentage formula
          ' further down.
          If Trim(dgv_Pesquisa.Rows(I).Cells("DS_REGRA_MARKUP_MINIMO").Value) <> "" Then
            st_ds_regra_markup_minimo = dgv_Pesquisa.Rows(I).Cells("DS_REGRA_MARKUP_MINIMO").Value
          Else
            st_ds_regra_markup_minimo = String.Empty
          End If

          'Busca Produtos Relacionado ao Produto da Entrada - Tabela de Preco Vinculado
          frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor de Venda."
          Application.DoEvents()

          ' Reads the semicolon-separated list of material codes linked to this grid row, keyed by
          ' the row's CD_ID in TMP_MANUTENCAO_MARKUP. An empty result means the price change
          ' applies to the row's own material only.
          Dim st_cd_produtos_vinculados As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_MATERIAL_VINCULADO", "TMP_MANUTENCAO_MARKUP", "CD_ID = " & dgv_Pesquisa.Rows(I).Cells("CD_ID").Value, "", "")

          ' Cleared per row, so linked prices captured for an earlier row never reach this row's
          ' history records.
          st_ds_produtos = String.Empty

          If st_cd_produtos_vinculados <> "" Then

            ' Captures each linked material's current VL_VENDA before the UPDATE below overwrites
            ' it. These become the previous values in the linked history records.
            Dim cd_produtos() As String = Split(st_cd_produtos_vinculados, ";")

            Dim cd_produto As String = ""

            For exibe_dados As Long = 0 To cd_produtos.Length - 1
              cd_produto = cd_produtos(exibe_dados)

              Dim st_Tabela_preco As String = "0"

              ' A blank entry, such as the gap between two consecutive semicolons, still
              ' contributes "0", so price positions stay aligned with code positions.
              If Trim(cd_produto) <> "" Then

                st_Tabela_preco = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                     Me.Name,
                                                     "VL_VENDA",
                                                     "TBL_MATERIAIS",
                                                     "CD_MATERIAL = " & cd_produto,
                                                     "", "")

                ' A material with no sale price contributes "0", which later appears as its
                ' previous value in the history.
                If Trim(st_Tabela_preco) = "" Then st_Tabela_preco = "0"

              End If

              ' Builds st_ds_produtos with the same positions as the code list. Codes "10;;12"
              ' with prices 5 and 7 give "5;0;7".
              If exibe_dados = 0 Then
                st_ds_produtos = st_Tabela_preco
              Else
                st_ds_produtos = st_ds_produtos & ";" & st_Tabela_preco
              End If

            Next

          End If

          If Trim(st_cd_produtos_vinculados) <> "" Then

            ' Turns the code list into extra OR terms. For example, "5;7" becomes " OR CD_MATERIAL
            ' = 5 OR CD_MATERIAL = 7", appended after the main material's condition.
            SQL_Produtos_Selecionados = " OR CD_MATERIAL = " & Replace(st_cd_produtos_vinculados, ";", " OR CD_MATERIAL = ")

            ' Sets the new sale price on the main and linked materials in one statement and flags
            ' them with X_VL_VENDA_EDITADO_MARKUP = 1. The comma-to-dot Replace turns a
            ' locale-formatted value such as 12,50 into the SQL literal 12.50.
            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_VENDA = " & Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & ", X_VL_VENDA_EDITADO_MARKUP = 1 WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & SQL_Produtos_Selecionados)

          Else

            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_VENDA = " & Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & ", X_VL_VENDA_EDITADO_MARKUP = 1 WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value)

          End If

          ' GravarMD5 receives only the main material's filter, not the linked materials changed
          ' by the same statement.
          GravarMD5($"CD_MATERIAL = {dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value}", "TBL_MATERIAIS", "")

          'Grava Log de Alteração
          If CnBanco_Log.State = 1 Then

            frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
            Application.DoEvents()

            ' The form code is that of frm_Materiais, so the log entry is filed under the
            ' materials form, while DS_FORMULARIO names this maintenance.
            st_codigo_formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                      Me.Name,
                                                      "CD_FORMULARIO",
                                                      "TBL_FORMULARIOS",
                                                      "DS_NOMEFORM = 'frm_Materiais'",
                                                      "", "")

            ' Logs the main material only. The grid's VL_MARKUP is recorded as the current value
            ' and the grid's VL_VENDA as the previous one. The field name carries a leading
            ' underscore, and the user login has its quotes doubled so it can sit inside the SQL
            ' string.
            CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                                  "(    CD_USUARIO, " &
                                  "        CD_CHAVE_TABELA, " &
                                  "CD_FORMULARIO, " &
                                  "      DS_FORMULARIO, " &
                                  "              DS_NOMEFORM, " &
                                  "      DS_DATABASE_LOG, " &
                                  "             DT_LOG, " &
                                  "         DS_CAMPO, " &
                                  "        DS_DADOS_ATUAIS, " &
                                  "                                                                 DS_DADOS_ANTERIORES, " &
                                  "                                                               DS_TABELA, " &
                                  "          DS_LOGIN)" &
                                  "VALUES                  (" & Codigo_Usuario & ", " &
                                                               dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ", " &
                                                               st_codigo_formulario & ", " &
                                                               "'Manutenção de Markup',  '" &
                                                               Me.Text & "', '" &
                                                               CnBanco.DefaultDatabase & "', GETDATE(), '_" &
                                                               "VL_VENDA" & "'," &
                                                               Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & "," &
                                                               Replace(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value, ",", ".") & ",  " &
                                                               "'TBL_MATERIAIS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")

          End If

          st_forma_calculo = String.Empty

          st_vl_minimo_venda = String.Empty

          ' NR_FORMA_CALCULO for the current company and branch chooses the cost source in the
          ' Select Case below: 1 means average cost, 2 means purchase unit price, and 0 or any
          ' other value means operation cost.
          st_forma_calculo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                Me.Name,
                                                "NR_FORMA_CALCULO",
                                                "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP",
                                                "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                                                "AND (CD_FILIAL = " & Codigo_Filial & ")",
                                                "", "")

          ' Current minimum sale price of this entry item. It decides whether the minimum is
          ' recomputed at all, and it is logged later as the previous minimum.
          st_vl_minimo_venda = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                  Me.Name,
                                                  "VL_MINIMO_VENDA",
                                                  "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP",
                                                  "(CD_ENTRADA = " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") " &
                                                  "AND (CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ")",
                                                  "", "")

          ' Blank or non-numeric results count as 0, which skips the whole minimum-price block for
          ' this row.
          If IsNumeric(st_vl_minimo_venda) = False Then st_vl_minimo_venda = 0

          ' Only items with a positive stored minimum get a new one. For the other rows, the sale
          ' price update and the history are still written.
          If st_vl_minimo_venda > 0 Then

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Item " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & " Markup."
            Application.DoEvents()

            ' Reads the PIS and COFINS rates of this entry item for the percentage formula.
            ' CursorLocation 3 is the ADO client-side cursor, which makes RecordCount usable on
            ' the opened recordset.
            Dim rs_nota_item As ADODB.Recordset = New ADODB.Recordset
            With rs_nota_item
              .ActiveConnection = CnBanco
              .CursorLocation = 3

              st_SQL = "SELECT CD_MATERIAL, VL_UNITARIO, DS_MATERIAL, AL_PIS, AL_COFINS, ISNULL(DS_UNIDADE, 'UN') AS DS_UNIDADE, NR_INDICE FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE (CD_ENTRADA = " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") AND (CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ")"

              Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_nota_item, st_SQL)

              st_SQL = ""

              ' With no matching item, the rates from the previous row stay in place (0 on the
              ' first row).
              If .RecordCount > 0 Then
                dbl_al_pis = .Fields("AL_PIS").Value

                dbl_al_cofins = .Fields("AL_COFINS").Value
              End If

              .Close()
            End With

            rs_nota_item = Nothing

            Dim rs_valores_ult_compra As ADODB.Recordset = New ADODB.Recordset

            With rs_valores_ult_compra

              .ActiveConnection = CnBanco
              .CursorLocation = 3
              If .State = 1 Then .Close()

              ' Takes the unit price of the latest other entry for this material: the highest
              ' CD_ENTRADA other than the current one, among entries with CD_STATUS 2.
              st_SQL = " SELECT TOP 1 VL_UNITARIO FROM dbo.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                      "WHERE (CD_ENTRADA <> " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") " &
                                         "AND (CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ") " &
                                         "AND (CD_STATUS = 2) " &
                                       "ORDER BY CD_ENTRADA DESC"

              Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_valores_ult_compra, st_SQL)

              st_SQL = ""

              If .RecordCount > 0 Then
                Dim st_vl_total_mercadoria As Double = .Fields("VL_UNITARIO").Value

              End If

              .Close()

            End With

            rs_valores_ult_compra = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Aliquota ICMS Dentro UF do Produto."
            Application.DoEvents()

            ' ICMS rate inside the state for the material. It is reduced, and possibly zeroed,
            ' before it enters the divisor.
            dbl_al_icms_markup = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                    Me.Name,
                                                    "AL_ICMS_DENTRO_UF",
                                                    "TBL_MATERIAIS",
                                                    "(CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ")",
                                                    "", "")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando % Redução ICMS do Produto."
            Application.DoEvents()

            Dim al_red_icms As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           Me.Name,
                                                           "NR_PERCENTUAL_RED_ICMS",
                                                           "TBL_MATERIAIS",
                                                           "(CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ")",
                                                           "", "")

            ' Blank or non-numeric reductions become 0, which leaves the ICMS rate unchanged.
            If IsNumeric(al_red_icms) = False Then al_red_icms = 0

            ' Applies the percentage reduction to the rate itself. For example, ICMS 18 with a 50
            ' percent reduction gives 18 - 18 * 0.5 = 9.
            If dbl_al_icms_markup > 0 And al_red_icms > 0 Then
              Dim st_al_icm_negocio = dbl_al_icms_markup * (al_red_icms / 100)
              dbl_al_icms_markup = dbl_al_icms_markup - st_al_icm_negocio
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor de Venda do Produto."
            Application.DoEvents()

            Dim st_vl_venda_material As Double = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                    Me.Name,
                                                                    "VL_VENDA",
                                                                    "TBL_MATERIAIS",
                                                                    "(CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ")",
                                                                    "", "")

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Percentual de Despesas Fixas Markup."
            Application.DoEvents()

            ' Fixed-expense percentage for the company and branch, one of the terms subtracted
            ' from 100 in the formula.
            dbl_porcentagem_despesa_fixa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                              Me.Name,
                                                              "NR_PR_DESPESAS_FIXAS",
                                                              "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP",
                                                              "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                                                              "AND (CD_FILIAL = " & Codigo_Filial & ")",
                                                              "", "")

            ' Reads NR_FORMA_CALCULO again and converts it with CBool. A value of 0 gives False,
            ' so ICMS is left out of the formula; any non-zero method keeps it.
            If Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                  Me.Name,
                                  "NR_FORMA_CALCULO",
                                  "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP",
                                  "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                                  "AND (CD_FILIAL = " & Codigo_Filial & ")",
                                  "", "")) Then

              dbl_al_icms_markup = 0

            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Lucro Mínimo Estimado Material."
            Application.DoEvents()

            Dim rs_Margem_Lucro_Minimo_Material As New ADODB.Recordset

            With rs_Margem_Lucro_Minimo_Material

              .ActiveConnection = CnBanco
              .CursorLocation = 3

              ' Chooses the minimum profit percentage in order of precedence. First comes the
              ' material's own NR_LUCRO_MINIMO_ESTIMADO when its NR_LUCRO_ESTIMADO is positive.
              ' Next comes the subgroup's minimum when the subgroup estimate is positive. Last
              ' comes the company and branch setting.
              st_SQL = "SELECT NR_LUCRO_ESTIMADO, NR_LUCRO_MINIMO_ESTIMADO, NR_LUCRO_ESTIMADO_SUBGRUPO, NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ")"

              Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_Margem_Lucro_Minimo_Material, st_SQL)

              st_SQL = ""

              If .RecordCount > 0 Then
                ' The gate is the estimated profit, but the value taken is the matching minimum.
                ' So a positive material-level estimate makes the material's own minimum win even
                ' when the subgroup's is higher.
                If .Fields("NR_LUCRO_ESTIMADO").Value > 0 Then
                  st_porcentagem_lucro_minimo = .Fields("NR_LUCRO_MINIMO_ESTIMADO").Value
                Else
                  If .Fields("NR_LUCRO_ESTIMADO_SUBGRUPO").Value > 0 Then
                    st_porcentagem_lucro_minimo = .Fields("NR_LUCRO_MINIMO_ESTIMADO_SUBGRUPO").Value
                  Else
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                    Application.DoEvents()

                    st_porcentagem_lucro_minimo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                Me.Name,
                                                                "NR_LUCRO_MINIMO_ESTIMADO",
                                                                "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP",
                                                                "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                                                                "AND (CD_FILIAL = " & Codigo_Filial & ")",
                                                                "", "")
                  End If
                End If
              Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lucro Mínimo Estimado Markup."
                Application.DoEvents()

                'Retorna Configuração Margem Lucro Minimo Estimado
                st_porcentagem_lucro_minimo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                 Me.Name,
                                                                 "NR_LUCRO_MINIMO_ESTIMADO",
                                                                 "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_MARKUP",
                                                                 "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                                                                 "AND (CD_FILIAL = " & Codigo_Filial & ")",
                                                                 "", "")

              End If

              .Close()
            End With

            rs_Margem_Lucro_Minimo_Material = Nothing

            ' st_forma_calculo is text compared against numeric cases, so "1" matches Case 1
            ' through VB's implicit conversion.
            Select Case st_forma_calculo

              Case 0
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                Application.DoEvents()

                st_vl_custo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                 Me.Name,
                                                 "VL_CUSTO_OPERACAO",
                                                 "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                                 "(CD_ENTRADA = " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") " &
                                                 "AND (CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ")",
                                                 "", "")

              Case 1
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Médio do Produto."
                Application.DoEvents()

                ' Average cost from the kardex entry produced by this invoice entry, matched by
                ' CD_LANCAMENTO equal to CD_ENTRADA with CD_ORIGEM 1.
                Dim st_custo_medio As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                  Me.Name,
                                                                  "VL_CUSTO_MEDIO",
                                                                  "TBL_MATERIAIS_KARDEX_CUSTO",
                                                                  "(CD_LANCAMENTO = " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") " &
                                                                  "AND (CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ") " &
                                                                  "AND (CD_ORIGEM = 1)",
                                                                  "", "")

                ' Non-numeric values become 0 here.
                If IsNumeric(st_custo_medio) = False Then
                  st_custo_medio = 0
                End If

                ' Stored back as text in the current locale, so on a system whose decimal
                ' separator is a comma, 10.5 becomes "10,5". The rule substitution below converts
                ' that comma.
                st_vl_custo = CDbl(st_custo_medio)

                ' A zero cost only warns. Processing continues with 0, so the percentage formula
                ' then yields a minimum of 0.
                If CDbl(st_custo_medio) <= 0 Then
                  MsgBox("ATENÇÃO!!!" & vbNewLine & vbNewLine & "Valor do Custo para Cálculo do Markup Igual a 0 [Zero]!", vbExclamation, My.Application.Info.Title)
                End If

              Case 2
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Valor Unitário de Compra do Produto."
                Application.DoEvents()

                st_vl_custo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                 Me.Name,
                                                 "VL_UNITARIO",
                                                 "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                                 "(CD_ENTRADA = " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") " &
                                                 "AND (CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ")",
                                                 "", "")

              ' Values other than 0, 1 and 2 fall back to the operation cost, the same as method
              ' 0.
              Case Else
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Custo Operação do Produto."
                Application.DoEvents()

                st_vl_custo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                 Me.Name,
                                                 "VL_CUSTO_OPERACAO",
                                                 "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                                 "(CD_ENTRADA = " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") " &
                                                 "AND (CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ")",
                                                 "", "")
            End Select

            Dim rs_pesquisa As ADODB.Recordset = New ADODB.Recordset

            With rs_pesquisa

              .ActiveConnection = CnBanco
              .CursorLocation = 3

              ' A non-blank minimum rule is evaluated by the database as a SELECT expression
              ' against the markup view row for this item. Otherwise, the percentage formula in
              ' the Else branch is used.
              If Trim(st_ds_regra_markup_minimo) <> "" Then

                ' Substitutes the chosen cost for @VL_CUSTO_MEDIO, then turns every comma into a
                ' dot. For example, rule "@VL_CUSTO_MEDIO * 1,3" with cost "10,5" becomes "10.5 *
                ' 1.3".
                st_ds_regra_markup_minimo = Replace(Replace(st_ds_regra_markup_minimo, "@VL_CUSTO_MEDIO", st_vl_custo), ",", ".")

                frm_Principal.st_Status.Text = "Aguarde... Calculando Regra Markup."
                Application.DoEvents()

                If .State Then .Close()

                ' Removing the remaining @ signs lets other placeholders name view columns, so
                ' "@VL_VENDA * 0.9" reads VL_VENDA of this entry item. The view has to return a
                ' row for the result to be used.
                st_SQL = "SELECT " & Replace(st_ds_regra_markup_minimo, "@", "") & " AS VL_REGRA_MINIMO , VL_MINIMO_VENDA, VL_VENDA FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_MARKUP WHERE (CD_ENTRADA = " & dgv_Pesquisa.Rows(I).Cells("CD_ENTRADA").Value & ") " &
                         "AND (CD_ITEM = " & dgv_Pesquisa.Rows(I).Cells("CD_ITEM").Value & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_pesquisa, st_SQL)

                st_SQL = ""

                If .RecordCount > 0 Then
                  ' The row's VL_MARKUP is the base for the percentage fallback below.
                  st_vl_markup = dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value

                  ' A positive rule result is taken as the minimum unchanged.
                  If .Fields("VL_REGRA_MINIMO").Value > 0 Then
                    dbl_vl_minimo_venda = .Fields("VL_REGRA_MINIMO").Value
                  Else
                    ' A non-numeric percentage counts as 0, which gives a minimum of 0.
                    If IsNumeric(st_porcentagem_lucro_minimo) = False Then
                      st_porcentagem_lucro_minimo = "0"
                    End If

                    ' The fallback is a share of the new price. For example, VL_MARKUP 50 with a
                    ' 20 percent minimum profit gives 50 * 0.2 = 10.
                    If st_porcentagem_lucro_minimo > 0 Then
                      dbl_vl_minimo_venda = CDbl(st_vl_markup) * (st_porcentagem_lucro_minimo / 100)
                    Else
                      dbl_vl_minimo_venda = 0
                    End If
                  End If
                Else
                  ' No view row for this entry item gives a minimum of 0.
                  dbl_vl_minimo_venda = "0"
                End If
              Else
                ' Divides the cost by the share left after taxes, fixed expenses and minimum
                ' profit. Cost 100 with ICMS 12, PIS 1.65, COFINS 7.6, fixed 10 and profit 8.75
                ' sums to 40, leaves 0.6, and gives 100 / 0.6 = 166.67. A sum of exactly 100
                ' leaves a divisor of 0, and Double division then yields infinity instead of
                ' raising an exception.
                dbl_porcentagem_dividi = dbl_al_icms_markup + dbl_al_pis + dbl_al_cofins + dbl_porcentagem_despesa_fixa + st_porcentagem_lucro_minimo

                dbl_porcentagem_dividi = 100 - dbl_porcentagem_dividi

                dbl_porcentagem_dividi = dbl_porcentagem_dividi / 100

                dbl_vl_minimo_venda = CDbl(st_vl_custo) / dbl_porcentagem_dividi

              End If

            End With

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor Mínimo de Venda."
            Application.DoEvents()

            ' The recomputed minimum goes to the main and linked materials, using the same OR
            ' chain as the sale price update.
            If Trim(st_cd_produtos_vinculados) <> "" Then

              SQL_Produtos_Selecionados = " OR CD_MATERIAL = " & Replace(st_cd_produtos_vinculados, ";", " OR CD_MATERIAL = ")

              ' Replace formats the Double with the current locale first, so a value printed as
              ' 9,5 reaches the SQL as 9.5.
              CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = " & Replace(dbl_vl_minimo_venda, ",", ".") & " WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & SQL_Produtos_Selecionados)

            Else
              CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET VL_MINIMO_VENDA = " & Replace(dbl_vl_minimo_venda, ",", ".") & " WHERE CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value)
            End If

            ' Same MD5 call as after the sale price update, again for the main material only.
            GravarMD5($"CD_MATERIAL = {dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value}", "TBL_MATERIAIS", "")

            'Grava Log de Alteração
            If CnBanco_Log.State = 1 Then

              frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
              Application.DoEvents()

              st_codigo_formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                        Me.Name,
                                                        "CD_FORMULARIO",
                                                        "TBL_FORMULARIOS",
                                                        "DS_NOMEFORM = 'frm_Materiais'",
                                                        "", "")

              ' Logs the new minimum under field name _VL_VENDA_MINIMO, against the value read
              ' from the markup view before the update.
              CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                                  "(    CD_USUARIO, " &
                                  "        CD_CHAVE_TABELA, " &
                                  "CD_FORMULARIO, " &
                                  "      DS_FORMULARIO, " &
                                  "              DS_NOMEFORM, " &
                                  "      DS_DATABASE_LOG, " &
                                  "             DT_LOG, " &
                                  "         DS_CAMPO, " &
                                  "        DS_DADOS_ATUAIS, " &
                                  "                                                                 DS_DADOS_ANTERIORES, " &
                                  "                                                               DS_TABELA, " &
                                  "          DS_LOGIN)" &
                                  "VALUES                  (" & Codigo_Usuario & ", " &
                                                               dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ", " &
                                                               st_codigo_formulario & ", " &
                                                               "'Manutenção de Markup',  '" &
                                                               Me.Text & "', '" &
                                                               CnBanco.DefaultDatabase & "', GETDATE(), '_" &
                                                               "VL_VENDA_MINIMO" & "'," &
                                                               Replace(dbl_vl_minimo_venda, ",", ".") & "," &
                                                               Replace(st_vl_minimo_venda, ",", ".") & ",  " &
                                                               "'TBL_MATERIAIS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")

            End If

          End If

          frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Markup."
          Application.DoEvents()

          ' One history record per ticked row, whether or not the minimum was recomputed. The
          ' previous price comes from the grid's VL_VENDA, the new price from VL_MARKUP, and the
          ' document is the invoice number. Every cost and percentage column is zero.
          CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP" & "(    CD_MATERIAL, " &
                                                                                "CD_USUARIO," &
                                                                                "       DT_ATUALIZACAO, " &
                                                                                "     NR_DOCUMENTO, " &
                                                                                "          DS_ENTIDADE," &
                                                                                "  VL_ANTERIOR, " &
                                                                                "                                                                      VL_ATUALIZADO," &
                                                                                "                                                            VL_ULTIMA_COMPRA," &
                                                                                "VL_ICMS, " &
                                                                                "VL_PIS," &
                                                                                "VL_COFINS," &
                                                                                "VL_FRETE," &
                                                                                "VL_OUTRAS," &
                                                                                "NR_PR_LUCRO," &
                                                                                "NR_PR_DESPESAS_FIXAS)" &
                                                                                "VALUES" &
                                                                                "           (" & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ", " &
                                                                                Codigo_Usuario & ", GETDATE(),      '" &
                                                                                Replace(txt_NotaFiscal.Text, "'", "''") & "', '',      " &
                                                                                Replace(dgv_Pesquisa.Rows(I).Cells("VL_VENDA").Value, ",", ".") & ", " & Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & ",                0,	     0,       0,         0,        0,         0,           0,                    0)")

          ' Adds one history record per linked material, with a DS_MOTIVO explaining that the
          ' change came from the product link.
          If Trim(st_cd_produtos_vinculados) <> "" Then

            Dim cd_produtos() As String = Split(st_cd_produtos_vinculados, ";")

            Dim cd_produto As String = ""

            Dim vl_produto() As String = Split(st_ds_produtos, ";")

            Dim vl_produtos As String = ""

            For exibe_dados As Long = 0 To cd_produtos.Length - 1

              cd_produto = cd_produtos(exibe_dados)

              ' vl_produto was built from the same code list, so index exibe_dados gives the price
              ' captured for this code before the update.
              vl_produtos = vl_produto(exibe_dados)

              ' Blank codes get no record, but the index still advances, so later codes keep their
              ' captured prices.
              If Trim(cd_produto) <> "" Then

                ' VL_ANTERIOR is the linked material's own captured price. VL_ATUALIZADO is the
                ' main row's VL_MARKUP, which every linked material received.
                CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_HISTORICO_MARKUP" & "(    CD_MATERIAL, " &
                                                            "CD_USUARIO," &
                                                            "       DT_ATUALIZACAO, " &
                                                            "     NR_DOCUMENTO, " &
                                                            "          DS_ENTIDADE," &
                                                            "  VL_ANTERIOR, " &
                                                            "                                                                      VL_ATUALIZADO," &
                                                            "                                                            VL_ULTIMA_COMPRA," &
                                                            "VL_ICMS, " &
                                                            "VL_PIS," &
                                                            "VL_COFINS," &
                                                            "VL_FRETE," &
                                                            "VL_OUTRAS," &
                                                            "NR_PR_LUCRO," &
                                                            "NR_PR_DESPESAS_FIXAS, " &
                                                            "DS_MOTIVO)" &
                                                            "VALUES" &
                                                            "           (" & cd_produto & ", " &
                                                            Codigo_Usuario & ", GETDATE(),      '" &
                                                            Replace(txt_NotaFiscal.Text, "'", "''") & "', '',      " &
                                                            Replace(vl_produtos, ",", ".") & ", " & Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & ",                0,	     0,       0,         0,        0,         0,           0,                    0, 'Atualizado devido a manutenção de Markup - Vinculo de produtos' )")
              End If
            Next

          End If

          ' Price tables are touched only for rows flagged X_ATUALIZA_TBL_PREC, and only after a
          ' per-row confirmation whose default button is No.
          If dgv_Pesquisa.Rows(I).Cells("X_ATUALIZA_TBL_PREC").Value = True Then

            If MsgBox("Markup Configurado para Atualizar Tabelas de Preço!" & vbNewLine &
                      "Confirma Atualizar Tabelas de Preço?",
                      vbQuestion + vbYesNo + vbDefaultButton2,
                      My.Application.Info.Title) = vbNo Then
              ' Declining skips only the price tables, because the sale price, minimum and history
              ' for this row are already written. The row is deselected here because Continue For
              ' bypasses the deselect at the end of the loop body.
              dgv_Pesquisa.Rows(I).Selected = False
              Continue For
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preços."
            Application.DoEvents()

            If Trim(st_cd_produtos_vinculados) <> "" Then

              SQL_Produtos_Selecionados = " OR CD_MATERIAL = " & Replace(st_cd_produtos_vinculados, ";", " OR CD_MATERIAL = ")

              Dim rs_tabela As ADODB.Recordset = New ADODB.Recordset

              With rs_tabela

                .ActiveConnection = CnBanco
                .CursorLocation = 3

                Dim st_vl_tabela_preco As String = String.Empty

                ' The parentheses group the material OR terms, so the company and branch filter
                ' applies to every material, not only the last one.
                st_SQL = "SELECT CD_ID, CD_MATERIAL, VL_UNITARIO, CD_FORMA_PAGAMENTO, PR_TABELA_PRECO_MARKUP FROM DBO.SEL_TABELA_PRECOS_ITENS " &
                         "WHERE (CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & " " & SQL_Produtos_Selecionados &
                         ") AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_tabela, st_SQL)

                st_SQL = ""

                If .RecordCount > 0 Then

                  Do Until .EOF

                    ' The test compares grid cells that are the same for every record, so either
                    ' all matching price table items are updated or none are. Prices change only
                    ' when VL_MARKUP exceeds VL_ATUAL_VENDA.
                    If dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value > dgv_Pesquisa.Rows(I).Cells("VL_ATUAL_VENDA").Value Then
                      ' Keeps the item's previous unit price for the log before the update
                      ' overwrites it.
                      st_vl_tabela_preco = .Fields("VL_UNITARIO").Value

                      frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Tabela de Preços."
                      Application.DoEvents()

                      ' Every matching item receives the same VL_MARKUP, whatever its payment form
                      ' or PR_TABELA_PRECO_MARKUP.
                      CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value & " AND CD_MATERIAL = " & .Fields("CD_MATERIAL").Value)

                      'Grava Log de Alteração
                      If CnBanco_Log.State = 1 Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                        Application.DoEvents()

                        st_codigo_formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                  Me.Name,
                                                                  "CD_FORMULARIO",
                                                                  "TBL_FORMULARIOS",
                                                                  "DS_NOMEFORM = 'frm_Materiais'",
                                                                  "", "")

                        ' Logs the price table item by its CD_ID, with the new price and the unit
                        ' price read before the update.
                        CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                                  "(    CD_USUARIO, " &
                                  "        CD_CHAVE_TABELA, " &
                                  "    CD_FORMULARIO, " &
                                  "      DS_FORMULARIO, " &
                                  "              DS_NOMEFORM, " &
                                  "      DS_DATABASE_LOG, " &
                                  "             DT_LOG, " &
                                  "         DS_CAMPO, " &
                                  "        DS_DADOS_ATUAIS, " &
                                  "                                                                 DS_DADOS_ANTERIORES, " &
                                  "               DS_TABELA, " &
                                  "          DS_LOGIN)" &
                                  "VALUES                  (" & Codigo_Usuario & ", " &
                                                               .Fields("CD_ID").Value & ", " &
                                                               "          " & st_codigo_formulario & ", " &
                                                               "'Manutenção de Markup',  '" &
                                                               Me.Text & "', '" &
                                                               CnBanco.DefaultDatabase & "', GETDATE(), '_" &
                                                               "VL_VENDA" & "'," &
                                                               Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & "," &
                                                               Replace(st_vl_tabela_preco, ",", ".") & ",  " &
                                                               "'TBL_TABELA_PRECO_ITENS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")

                      End If

                    End If

                    ' MoveNext runs whether or not the item was updated, so the loop always
                    ' advances to EOF.
                    .MoveNext()

                  Loop

                End If

                rs_tabela.Close()

                rs_tabela = Nothing

              End With

            Else

              ' Without linked materials, only the row's own material is searched, and the update
              ' below matches on CD_ID alone.
              Dim rs_tabela As ADODB.Recordset = New ADODB.Recordset

              Dim st_vl_tabela_preco As String = String.Empty

              With rs_tabela

                .ActiveConnection = CnBanco
                .CursorLocation = 3

                st_SQL = "SELECT CD_ID, VL_UNITARIO, CD_FORMA_PAGAMENTO, PR_TABELA_PRECO_MARKUP FROM DBO.SEL_TABELA_PRECOS_ITENS WHERE (CD_MATERIAL = " & dgv_Pesquisa.Rows(I).Cells("CD_MATERIAL").Value & ")" & " AND (CD_EMPRESA = " & Codigo_Empresa & ") " & "AND (CD_FILIAL = " & Codigo_Filial & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rs_tabela, st_SQL)

                st_SQL = ""

                If .RecordCount > 0 Then

                  Do Until .EOF

                    If dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value > dgv_Pesquisa.Rows(I).Cells("VL_ATUAL_VENDA").Value Then
                      st_vl_tabela_preco = .Fields("VL_UNITARIO").Value

                      frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores Tabela de Preços."
                      Application.DoEvents()

                      CnBanco.Execute("UPDATE DBO.TBL_TABELA_PRECOS_ITENS SET VL_UNITARIO = " & Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & " WHERE CD_ID = " & .Fields("CD_ID").Value)

                      'Grava Log de Alteração
                      If CnBanco_Log.State = 1 Then

                        frm_Principal.st_Status.Text = "Aguarde... Gravando Log de Alterações."
                        Application.DoEvents()

                        st_codigo_formulario = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                                  Me.Name,
                                                                  "CD_FORMULARIO",
                                                                  "TBL_FORMULARIOS",
                                                                  "DS_NOMEFORM = 'frm_Materiais'",
                                                                  "", "")

                        CnBanco_Log.Execute("INSERT INTO DBO.TBL_LOG " &
                                  "(    CD_USUARIO, " &
                                  "        CD_CHAVE_TABELA, " &
                                  "    CD_FORMULARIO, " &
                                  "      DS_FORMULARIO, " &
                                  "              DS_NOMEFORM, " &
                                  "      DS_DATABASE_LOG, " &
                                  "             DT_LOG, " &
                                  "         DS_CAMPO, " &
                                  "        DS_DADOS_ATUAIS, " &
                                  "                                                                 DS_DADOS_ANTERIORES, " &
                                  "              DS_TABELA, " &
                                  "          DS_LOGIN)" &
                                  "VALUES                  (" & Codigo_Usuario & ", " &
                                                               .Fields("CD_ID").Value & ", " &
                                                               "          " & st_codigo_formulario & ", " &
                                                               "'Manutenção de Markup',  '" &
                                                               Me.Text & "', '" &
                                                               CnBanco.DefaultDatabase & "', GETDATE(), '_" &
                                                               "VL_VENDA" & "'," &
                                                               Replace(dgv_Pesquisa.Rows(I).Cells("VL_MARKUP").Value, ",", ".") & "," &
                                                               Replace(st_vl_tabela_preco, ",", ".") & ",  " &
                                                               "'TBL_TABELA_PRECO_ITENS', '" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "')")

                      End If

                    End If

                    .MoveNext()

                  Loop

                End If

                rs_tabela.Close()

                rs_tabela = Nothing

              End With

            End If

          End If

          ' Clears the highlight once this row has been fully processed.
          dgv_Pesquisa.Rows(I).Selected = False

        End If

      Next

      ' Ends the loading indicator before any closing message is shown.
      Loading_Fim(False)

      ' With no ticked row nothing was written, and the success message is not shown.
      If BL_Selecionado = False Then
        MsgBox("Nenhum Registro Selecionado!", vbExclamation, My.Application.Info.Title)
        Exit Sub
      End If

      MsgBox("Cálculo Markup Atualizado com Sucesso!", vbInformation, My.Application.Info.Title)

    Catch ex As Exception
      ' Any exception stops the loop at the failing row, so later ticked rows are not processed.
      ' The message and the method name are passed to Trata_Erros.
      Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

End Class
