' Searches accounts-payable titles and keeps a per-user mirror of the results. Contas_APagar
' checks the user's permission and that some filter is filled, then builds one WHERE clause from
' the form's filter controls. It uses that clause twice: first to load matching rows from
' SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA into Ds_Contas_APagar, which is bound to the grid and
' navigator, and then to refill the user's payable rows in TMP_FINANCEIRO_TITULOS_ABAIXAR. Because
' both statements share the clause, the grid and the temp table hold the same titles.
' Codigos_Numericos normalizes the semicolon-separated code lists that go into the clause.
Imports System.Globalization
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities.Usuarios

Partial Public Class frm_Financeiro_Baixa_Titulos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Freezes the row or column so it stays visible while scrolling. The new style replaces the
    ''' band's whole DefaultCellStyle rather than merging with it, so only the WhiteSmoke background
    ''' is set.
    ''' </summary>
    Private Shared Sub FreezeBand(ByVal band As DataGridViewBand)
        band.Frozen = True
        Dim columnHeaderStyle As New DataGridViewCellStyle()

        columnHeaderStyle.BackColor = Color.WhiteSmoke
        band.DefaultCellStyle = columnHeaderStyle
    End Sub

    ''' <summary>
    ''' Splits on ";", trims each part, converts it with CLng and writes it back in invariant
    ''' culture, then rejoins. For example "12; 7 ;3" becomes "12;7;3". An empty or non-numeric
    ''' part, such as the one a trailing ";" leaves, makes CLng throw, and the caller's Catch
    ''' handles it.
    ''' </summary>
    Private Shared Function Codigos_Numericos(ByVal s_Valores As String) As String
        Dim s_Partes As String() = Split(s_Valores, ";")
        For i As Integer = 0 To s_Partes.Length - 1
            s_Partes(i) = CLng(Trim(s_Partes(i))).ToString(CultureInfo.InvariantCulture)
        Next
        Return Join(s_Partes, ";")
    End Function

    ''' <summary>
    ''' The order is: permission, filter presence, reset totals, field validation, clause building,
    ''' grid load, temp-table refresh. An early Exit Sub leaves the grid and the temp table as they
    ''' were.
    ''' </summary>
    Sub Contas_APagar()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário."
            Application.DoEvents()

            ' Reads the X_PESQUISA_TITULOS_CP flag from the current user's TBL_USUARIOS row. When
            ' the flag is false, the method stops before any label, dataset or table is touched.
            If Not Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_PESQUISA_TITULOS_CP", "TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "") Then
                MsgBox("Usuário sem Permissão para Pesquisar Contas a Pagar!", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            If Not ValidarCamposFiltroBusca() Then
                Mensagem_Padrao("Por gentileza utilize ao menos um dos filtros para prosseguir com sua pesquisa.", 1)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contas a Receber."
            Application.DoEvents()

            ' The previous selection is discarded when the grid reloads, so the selection totals
            ' restart at zero.
            lbl_VlJuros_Selecionado.Text = 0
            lbl_VlSaldo_Selecionado.Text = 0
            lbl_VlSaldo_Total_Selecionado.Text = 0
            lbl_VlBaixado.Text = 0

            Formata_Campos()

            Dim n_Rst As ADODB.Recordset
            Dim s_SQL As String
            Dim s_SQLx As String

            ' These four settlement fields are cleared first, so their errors never block a
            ' search. Only errors still set on other controls stop it in the check below.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente_Baixa, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Historico, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtRecebimento, "", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A condition every wanted row meets, so each later filter can simply be appended with
            ' " AND".
            s_SQL = "(CD_LANCAMENTO > 0)"

            ' The status filters use the server's date as yyyy-MM-dd with style 102. "Em aberto"
            ' (open) matches due dates on either side of today, so in effect it keeps every row
            ' with a non-null due date and a positive balance. If no option is checked, no status
            ' filter is added.
            If X_AVencer.Checked Then
                s_SQL = s_SQL & " AND (DT_VENCIMENTO >= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            ElseIf X_Vencidos.Checked Then
                s_SQL = s_SQL & " AND (DT_VENCIMENTO < CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            ElseIf X_EmAberto.Checked Then
                s_SQL = s_SQL & " AND (DT_VENCIMENTO <= CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102) OR DT_VENCIMENTO > CONVERT(DATETIME, '" & Format(Busca_DataHora_Servidor(1), "yyyy-MM-dd") & "', 102)) AND VL_SALDO > 0"
            ElseIf X_Baixados.Checked Then
                s_SQL = s_SQL & " AND (VL_SALDO = 0)"
            End If

            ' A date range is added only when its final field holds a valid date. The initial
            ' field then goes through CDate, so a valid final date with an invalid initial date
            ' throws. The same rule applies to the three ranges below.
            If IsDate(txt_DtFinal.Text) Then
                s_SQL = s_SQL & " AND (DT_VENCIMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txtDtLancamentoFinal.Text) Then
                s_SQL = s_SQL & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txtDtLancamentoInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txtDtLancamentoFinal.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_DtEmissao_Final.Text) Then
                s_SQL = s_SQL & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtEmissao_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            If IsDate(txt_DtBaixa_Final.Text) Then
                s_SQL = s_SQL & " AND (DT_PAGAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtBaixa_Inicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtBaixa_Final.Text), "yyyy-MM-dd") & "', 102))"
            End If

            ' Settled titles have zero balance, so they are filtered on the instalment value
            ' instead of the balance. CDbl's result becomes text in the current culture, and
            ' Replace turns a decimal comma into a point for SQL: 1500,5 becomes 1500.5.
            If X_Baixados.Checked Then
                If txt_VlFinal.Text > 0 Then
                    s_SQL = s_SQL & " AND (VL_PARCELA BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If
            Else
                If txt_VlFinal.Text > 0 Then
                    s_SQL = s_SQL & " AND (VL_SALDO BETWEEN " & Replace(CDbl(txt_VlInicial.Text), ",", ".") & " AND " & Replace(CDbl(txt_VlFinal.Text), ",", ".") & ")"
                End If
            End If

            ' Runs only when the final number is non-blank. Both ends go through CLng, so a
            ' non-numeric entry throws into the Catch.
            If Trim(txt_NrDocumento_Final.Text) <> "" Then
                s_SQL = s_SQL & " AND (NR_DOCUMENTO BETWEEN " & CLng(txt_NrDocumento_Inicial.Text).ToString(CultureInfo.InvariantCulture) & " AND " & CLng(txt_NrDocumento_Final.Text).ToString(CultureInfo.InvariantCulture) & ")"
            End If

            ' Results are always limited to the logged-in company.
            s_SQL = s_SQL & " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

            If Trim(txt_Filial.Text) <> "" Then
                ' A list such as "3;5" becomes (CD_FILIAL = 3 OR CD_FILIAL = 5). The parentheses
                ' keep the OR chain inside the AND chain. The filters below follow the same
                ' pattern.
                s_SQL = s_SQL & " AND (CD_FILIAL = " & Replace(Codigos_Numericos(txt_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                s_SQL = s_SQL & " AND (CD_FORNECEDOR = " & Replace(Codigos_Numericos(txt_Entidade.Text), ";", " OR CD_FORNECEDOR = ") & ")"
            End If

            If Trim(txt_Conta_Corrente.Text) <> "" Then
                s_SQL = s_SQL & " AND (CD_CONTA_CORRENTE = " & Replace(Codigos_Numericos(txt_Conta_Corrente.Text), ";", " OR CD_CONTA_CORRENTE = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                s_SQL = s_SQL & " AND (CD_GRUPO = " & Replace(Codigos_Numericos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                s_SQL = s_SQL & " AND (CD_FORMA_PAGAMENTO = " & Replace(Codigos_Numericos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                s_SQL = s_SQL & " AND (CD_CARTEIRA = " & Replace(Codigos_Numericos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Trim(txtCarteiraParcela.Text) <> "" Then
                s_SQL = s_SQL & " AND (CD_CARTEIRA_PARCELA = " & Replace(Codigos_Numericos(txtCarteiraParcela.Text), ";", " OR CD_CARTEIRA_PARCELA = ") & ")"
            End If

            ' Users without the flag see only their own entries. If no user matches,
            ' FirstOrDefault returns Nothing, the property access throws, and the Catch handles
            ' it.
            If Not _contextoIoC.BuscarTodosRegistros(Of Usuario)(Function(x) x.Codigo = Codigo_Usuario).FirstOrDefault().VisualizarLancamentosFinanceirosOutrosUsuarios Then
                s_SQL &= $" AND (CD_USUARIO = {Codigo_Usuario})"
            End If

            n_Rst = New ADODB.Recordset

            Loading_Inicia(False)

            ' Cleared so rows from an earlier search do not pile up in the same table.
            Ds_Contas_APagar.Clear()

            ' X_BAIXAR starts at 0 as the selection column. VL_SALDO comes back as pt-br formatted
            ' text, not a number. VL_PAGAMENTO is computed with nulls as 0, for example 100 + 5
            ' interest - 2 discount + 1 fine = 104.
            Set_Data_Pesquisa("SELECT 0 AS X_BAIXAR, CD_ITEM, CD_LANCAMENTO, DS_REFERENTE, CD_FILIAL, CD_EMPRESA, CD_MOEDA, " &
                  "CD_ENTRADA_COMPRA, CD_ORIGEM_DADOS, X_AUTORIZADO_EXTENSO, NR_ATRASO, DS_OBS, " &
                  "VL_COTACAO, DS_PORTADOR, DT_ACEITE_BOLETO, DS_FANTASIA, " &
                  "DS_ABREVIACAO_CARTEIRA, CD_CONTA_CORRENTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, " &
                  "CD_PORTADOR, DT_PAGAMENTO, DT_EMISSAO, DT_LANCAMENTO, " &
                  "NR_DOCUMENTO, DS_ESPECIE, NR_PARCELAS, NR_PARCELA, DT_VENCIMENTO,VL_PARCELA, " &
                  "CD_FORNECEDOR, DS_FORNECEDOR, VL_PAGO, VL_DESCONTO, VL_JURO, FORMAT(VL_SALDO, 'N', 'pt-br') AS VL_SALDO, (ISNULL(VL_PAGAMENTO, 0) + ISNULL(VL_JURO, 0) - ISNULL(VL_DESCONTO, 0) - ISNULL(VL_OUTRAS_DEDUCOES_CP, 0) + ISNULL(VL_OUTROS_ACRESCIMOS_CP, 0) + ISNULL(VL_MULTA, 0)) AS VL_PAGAMENTO, CD_ID_BAIXA, CD_NOTA_EMITIDA, DS_CODIGO_BARRA_LINHA_DIGITAVEL, VL_OUTRAS_DEDUCOES_CP, VL_OUTROS_ACRESCIMOS_CP, DS_OBS_BAIXA, VL_MULTA, DS_ABREVIACAO_CARTEIRA, DS_CARTEIRA " &
                  "FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA " &
                  "WHERE (" & s_SQL & ")", Ds_Contas_APagar, "SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA", 0)

            ' The grid and navigator share one BindingSource, so they move through the same
            ' current row.
            Bs_Contas_APagar.DataSource = Ds_Contas_APagar
            Bs_Contas_APagar.DataMember = Ds_Contas_APagar.Tables("SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA").TableName
            nav_Bar.BindingSource = Bs_Contas_APagar
            dgv_Contas_APagar.DataSource = Bs_Contas_APagar

            For Each Obj As DataGridViewColumn In dgv_Contas_APagar.Columns
                Obj.MinimumWidth = 10
            Next

            Loading_Fim(False)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária CR."
            Application.DoEvents()

            ' Removes only this user's payable rows (X_CONTAS_CP = 1), so the insert below does
            ' not duplicate them. Other users' rows and receivable rows stay untouched.
            ConexaoBd.CnBanco.Execute("DELETE DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR WHERE X_CONTAS_CP = 1 AND CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Gravando Espelho Títulos CP."
            Application.DoEvents()

            ' Copies the same filtered rows, tagged with NR_ORIGEM 2 and X_CONTAS_CP 1. The
            ' supplier fills the entity columns and CD_ID becomes CD_ID_PARCELA. Here VL_PAGAMENTO
            ' is the raw column with null as 0, not the grid's computed total.
            ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_FINANCEIRO_TITULOS_ABAIXAR " &
                                      "(CD_USUARIO,         CD_LANCAMENTO, NR_ORIGEM, DS_PORTADOR, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE,    DS_ENTIDADE,   DS_OBS, DT_EMISSAO, DT_VENCIMENTO, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_PAGAMENTO,            VL_DESCONTO, VL_JURO, VL_SALDO, X_CONTAS_CP, CD_ID_PARCELA, CD_ID_BAIXA, DS_OBS_BAIXA)" &
                                      "SELECT                                      " & Codigo_Usuario & ", CD_LANCAMENTO, 2,         DS_PORTADOR, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_FORNECEDOR,  DS_FORNECEDOR, DS_OBS, DT_EMISSAO, DT_VENCIMENTO, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, ISNULL(VL_PAGAMENTO, 0), VL_DESCONTO, VL_JURO, VL_SALDO, 1,           CD_ID,         CD_ID_BAIXA, DS_OBS_BAIXA " &
                                      "FROM DBO.SEL_FINANCEIRO_TITULOS_APAGAR_PESQUISA " &
                                      "WHERE " & s_SQL)

            ' The select-all and select-none buttons are enabled only after the grid and the temp
            ' table are filled.
            btn_Todos.Enabled = True
            btn_Nenhum.Enabled = True

            s_SQLx = ""

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Any failure above ends up here with the method name appended. Nothing loaded or
            ' written before the failure is rolled back.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
