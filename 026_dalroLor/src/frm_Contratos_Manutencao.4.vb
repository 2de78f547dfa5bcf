' Builds SQL filters from the form's search controls for two searches: contract hour details shown
' in dgvHorasContrato, and fixed and variable contract services shown in dgv_Nota. The hours
' search sends one query through RepositorioBase and binds the resulting list directly. The
' services search first rebuilds the current user's rows in TMP_CONTRATOS_GESTAO_MANUTENCAO and
' then reads that table back into Ds_Nota through Bs_Nota. The hours grid recomputes adjusted
' values on screen from the adjustment type, form and value controls. Each routine writes progress
' to the main form's status bar and passes any exception to Trata_Erros with its own method name.
Imports System.Text
Imports ADODB
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor
Imports Mivorio.Empresarial.Repositorio
Imports System.Windows.Forms
Imports Mivorio.Empresarial.Dominio

Partial Public Class frm_Contratos_Manutencao
    Inherits Form

#Region "Eventos"

    ''' <summary>
    ''' Reads this form's permission row for the current user and marks the caption read-only when
    ''' the include, delete and alter flags are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' The recordset is bound to the shared connection with a client-side cursor before
            ' Abrir_RecordSet opens it with the query below.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The form's Name and the user code together select the permission row.
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, SQL)

            SQL = String.Empty

            ' Only the current record's flags are read, and any single True flag leaves the
            ' caption unchanged.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then Me.Text += " - SOMENTE LEITURA"

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Rotina responsável por buscar as horas do contrato para que seja feito o reajuste
    ''' </summary>
    Private Sub BuscarHorasContrato()

        Try

            ' The status text is set back to "Pronto" only on success, so after an error it keeps
            ' this message.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Detalhamento Horas."
            Application.DoEvents()

            Dim detalhamentoHorasRepositorio = New RepositorioBase

            Dim listaDetalhamentoHoras = New List(Of ContratoHorasDetalhamento)

            ' The company condition is always added first, so the WHERE clause is never empty and
            ' every later condition can start with AND.
            Dim FiltroGrid = New StringBuilder("")
            Dim SQL = New StringBuilder()

            ' Filtro padrão
            FiltroGrid.Append(String.Format(" (HORAS.CD_EMPRESA = {0})", Codigo_Empresa))

            ' Filtro Filial
            If Trim(Me.txt_Filial.Text) <> "" AndAlso Me.txt_Filial.Text.Split(";"c).All(Function(p) IsNumeric(p)) Then
                ' Several branches are typed as a semicolon list. For example, "1;3" becomes
                ' "(HORAS.CD_FILIAL = 1 OR HORAS.CD_FILIAL = 3)". The filter is skipped if any part
                ' is not numeric, including an empty part from a trailing ";".
                FiltroGrid.Append(String.Format(" AND (HORAS.CD_FILIAL = {0})", Replace(Me.txt_Filial.Text, ";", " OR HORAS.CD_FILIAL = ")))
            End If

            ' Filtro Entidade
            If Trim(Me.txt_Entidade.Text) <> "" AndAlso Me.txt_Entidade.Text.Split(";"c).All(Function(p) IsNumeric(p)) Then
                ' Entity codes use the same semicolon list expansion as branches, e.g. "5;8" gives
                ' "(E.CD_ENTIDADE = 5 OR E.CD_ENTIDADE = 8)".
                FiltroGrid.Append(String.Format(" AND (E.CD_ENTIDADE = {0})", Replace(Me.txt_Entidade.Text, ";", " OR E.CD_ENTIDADE = ")))
            End If

            ' Filtre Mes de Reajuste
            If Me.cmb_Mes_Reajuste.SelectedIndex > 0 Then
                ' Index 0 means no month filter, and any other index is used as the month number,
                ' e.g. index 3 gives NR_MES_REAJUSTE = 3.
                FiltroGrid.Append(String.Format(" AND (C.NR_MES_REAJUSTE = {0})", Me.cmb_Mes_Reajuste.SelectedIndex))
            End If

            ' Filtro Ano Reajuste
            If IsNumeric(Me.txt_Ano_Reajuste.Text) Then
                ' Any numeric text is inserted as typed, and empty or non-numeric text skips the
                ' year filter.
                FiltroGrid.Append(String.Format(" AND (C.NR_ANO_REAJUSTE = {0})", Me.txt_Ano_Reajuste.Text))
            End If

            ' Filtro Numero Contrato
            If IsNumeric(Me.txt_NrContrato.Text) Then
                FiltroGrid.Append(String.Format(" AND (C.NR_CONTRATO = {0})", Me.txt_NrContrato.Text))
            End If

            'Filtro Situação Contrato
            If Me.cmb_Situacao.SelectedIndex > 0 Then
                ' Index 0 means any situation, index 1 filters X_ATIVO = 0 and index 2 filters
                ' X_ATIVO = 1.
                FiltroGrid.Append(String.Format(" AND (C.X_ATIVO = {0})", (Me.cmb_Situacao.SelectedIndex - 1)))
            End If

            'Filtro Serviço
            If Trim(Me.txt_Servico.Text <> "") AndAlso IsNumeric(Me.txt_Servico.Text) Then
                FiltroGrid.Append(String.Format(" AND (C.CD_SERVICO = {0})", Me.txt_Servico.Text))
            End If

            'Filtro Data Inicio Contrato
            If IsDate(Me.txt_DtEmissao_Final.Text) AndAlso IsDate(Me.txt_DtEmissao_Inicial.Text) Then
                ' The filter applies only when both dates hold a valid date. Dates are sent as
                ' yyyy-MM-dd so the server does not depend on the client's regional format.
                FiltroGrid.Append(String.Format(" AND (C.DT_INICIO BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102))", Format(CDate(Me.txt_DtEmissao_Inicial.Text), "yyyy-MM-dd"), Format(CDate(Me.txt_DtEmissao_Final.Text), "yyyy-MM-dd")))
            End If

            ' The constant 0 As XATUALIZAR makes every row start with its update checkbox cleared.
            SQL.Append("Select 0 As XATUALIZAR, HORAS.ID As IDDETALHAMENTO, C.CD_CONTRATO As CDCONTRATO, E.CD_ENTIDADE As CDENTIDADE, E.DS_ENTIDADE As DSENTIDADE, ")
            SQL.Append("CONTRATOHORAS.ID AS IDHORASCONTRATO, CONTRATOHORAS.DS_DESCRICAO As DSHORASCONTRATO, HORAS.VL_HORA As VLHORA, ")
            ' A missing adjusted value comes back as zero, and style 103 turns the update date
            ' into dd/mm/yyyy text.
            SQL.Append("ISNULL(HORAS.VL_REAJUSTADO, 0.000000) As VLREAJUSTADO, CONVERT(VARCHAR, HORAS.DT_ATUALIZACAO, 103) As DTREAJUSTE, C.NR_CONTRATO As NRCONTRATO ")
            SQL.Append("FROM TBL_TIMESHEET_CONTRATO_DETALHAMENTO_HORAS HORAS ")
            SQL.Append("INNER JOIN TBL_CONTRATOS_GESTAO C On C.CD_CONTRATO = HORAS.ID_CONTRATO ")
            SQL.Append("INNER JOIN TBL_ENTIDADES E On E.CD_ENTIDADE = C.CD_ENTIDADE ")
            SQL.Append("INNER JOIN TBL_TIMESHEET_HORAS_CONTRATO CONTRATOHORAS On CONTRATOHORAS.ID = HORAS.ID_HORAS_CONTRATO ")
            SQL.Append("WHERE ")
            SQL.Append(FiltroGrid.ToString())

            ' The rows come back as a list of ContratoHorasDetalhamento, which replaces the grid's
            ' DataSource as a whole.
            listaDetalhamentoHoras = detalhamentoHorasRepositorio.BuscarTodosPorQuery(Of ContratoHorasDetalhamento)(SQL.ToString())

            Me.dgvHorasContrato.DataSource = listaDetalhamentoHoras

            frm_Principal.st_Status.Text = "Pronto"

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Whenever a cell in the vlReajustado column is formatted, every row's adjusted value is
    ''' recalculated from its vlHora and the current adjustment controls.
    ''' </summary>
    Private Sub dgvHorasContrato_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgvHorasContrato.CellFormatting

        Dim tipoAjuste = Me.cmb_TipoAjuste.SelectedIndex
        Dim formaAjuste = Me.cmb_FormaAjuste.SelectedIndex
        ' Empty or non-numeric text gives 0, and the check below then skips the whole calculation.
        Dim valor As Double = If(IsNumeric(Me.txt_Valor.Text), CDbl(Me.txt_Valor.Text), 0.0)

        ' Calcula automaticamente o valor reajustado conforme o tipo e a forma de ajuste
        If Me.dgvHorasContrato.Columns(e.ColumnIndex).Name = "vlReajustado" AndAlso valor > 0 Then

            For x = 0 To Me.dgvHorasContrato.RowCount - 1

                ' Adjustment form index 0 treats the value as a fixed amount, and any other index
                ' treats it as a percentage of each row's hourly value.
                If formaAjuste = 0 Then ' Valor

                    If tipoAjuste = 0 Then

                        ' Type 0 adds the amount, e.g. vlHora 100 with value 10 gives 110.00.
                        dgvHorasContrato.Rows(x).Cells("vlReajustado").Value = Decimal.Round(CDec(Me.dgvHorasContrato.Rows(x).Cells("vlHora").Value + valor), 2, MidpointRounding.AwayFromZero)

                    ElseIf tipoAjuste = 1 Then

                        ' Type 1 subtracts the amount, e.g. vlHora 100 with value 10 gives 90.00.
                        dgvHorasContrato.Rows(x).Cells("vlReajustado").Value = Decimal.Round(CDec(Me.dgvHorasContrato.Rows(x).Cells("vlHora").Value - valor), 2, MidpointRounding.AwayFromZero)

                    Else
                        ' Any other type replaces every row's adjusted value with the typed amount
                        ' itself.
                        dgvHorasContrato.Rows(x).Cells("vlReajustado").Value = Decimal.Round(CDec(valor), 2, MidpointRounding.AwayFromZero)
                    End If
                Else

                    ' The percentage amount is rounded to two places before it is applied, e.g.
                    ' vlHora 85.50 at 7.5 gives 6.4125, which rounds to 6.41.
                    Dim percentual As Decimal = Decimal.Round(CDec(Me.dgvHorasContrato.Rows(x).Cells("vlHora").Value * (valor / 100)), 2, MidpointRounding.AwayFromZero)

                    If tipoAjuste = 0 Then

                        ' Continuing the example, 85.50 + 6.41 gives 91.91.
                        dgvHorasContrato.Rows(x).Cells("vlReajustado").Value = Decimal.Round(CDec(Me.dgvHorasContrato.Rows(x).Cells("vlHora").Value + percentual), 2, MidpointRounding.AwayFromZero)

                    ElseIf tipoAjuste = 1 Then

                        ' Continuing the example, 85.50 - 6.41 gives 79.09.
                        dgvHorasContrato.Rows(x).Cells("vlReajustado").Value = Decimal.Round(CDec(Me.dgvHorasContrato.Rows(x).Cells("vlHora").Value - percentual), 2, MidpointRounding.AwayFromZero)

                    Else
                        ' Any other type stores only the percentage amount, 6.41 in the example.
                        dgvHorasContrato.Rows(x).Cells("vlReajustado").Value = Decimal.Round(percentual, 2, MidpointRounding.AwayFromZero)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clicking the xAtualizar checkbox clears the row selection, and EndEdit commits the checkbox
    ''' so its new value is in the cell right away.
    ''' </summary>
    Private Sub dgvHorasContrato_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvHorasContrato.CellContentClick

        Try

            ' Remover seleção da linha quando clica no checkbox do grid
            If Me.dgvHorasContrato.Columns(e.ColumnIndex).Name = "xAtualizar" Then
                dgvHorasContrato.Rows(e.RowIndex).Selected = False
                dgvHorasContrato.EndEdit()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Grid(ByVal Filtro As String)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Notas Fiscais."
            Application.DoEvents()

            Formata_Campos()

            Loading_Inicia(False)

            Dim CD_Periodo As String = ""

            clb_Periodicidade_Contrato.BackColor = SystemColors.ButtonFace

            ' The incoming argument is replaced, and the filter always starts from CD_CONTRATO > 0
            ' so each condition below can be appended with AND.
            Filtro = " (CD_CONTRATO > 0) "

            ' Dates are sent as yyyy-MM-dd, matching the hours search.
            If IsDate(Me.txt_DtEmissao_Final.Text) AndAlso IsDate(Me.txt_DtEmissao_Inicial.Text) Then
                ' As in the hours search, the filter applies only when both dates are valid.
                Filtro += " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & (Format(CDate(Me.txt_DtEmissao_Inicial.Text), "yyyy-MM-dd")) & "', 102)" &
                                                " AND CONVERT(DATETIME, '" & (Format(CDate(Me.txt_DtEmissao_Final.Text), "yyyy-MM-dd")) & "', 102))"
            End If

            Filtro += " AND (CD_EMPRESA = " & Codigo_Empresa & ")"

            If Trim(Me.txt_Filial.Text) <> "" AndAlso Me.txt_Filial.Text.Split(";"c).All(Function(p) IsNumeric(p)) Then
                ' These columns are queried straight from the source views, so the branch and
                ' entity lists expand without a table prefix.
                Filtro += " AND (CD_FILIAL = " & Replace(Me.txt_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(Me.txt_Entidade.Text) <> "" AndAlso Me.txt_Entidade.Text.Split(";"c).All(Function(p) IsNumeric(p)) Then
                Filtro += " AND (CD_ENTIDADE = " & Replace(Me.txt_Entidade.Text, ";", " OR CD_ENTIDADE = ") & ")"
            End If

            If Me.cmb_Mes_Reajuste.SelectedIndex > 0 Then
                Filtro += " AND (NR_MES_REAJUSTE = " & Me.cmb_Mes_Reajuste.SelectedIndex & ")"
            End If

            If IsNumeric(Me.txt_Ano_Reajuste.Text) Then
                Filtro += " AND (NR_ANO_REAJUSTE = " & Me.txt_Ano_Reajuste.Text & ")"
            End If

            If IsNumeric(Me.txt_NrContrato.Text) Then
                ' Unlike the hours search, the contract number is compared here as quoted text.
                Filtro += " AND (NR_CONTRATO = '" & Me.txt_NrContrato.Text & "')"
            End If

            If Me.cmb_Situacao.SelectedIndex > 0 Then
                ' Same index mapping as the hours search: 1 filters inactive (0), 2 filters active
                ' (1), and 0 applies no filter.
                Filtro += " AND (X_CONTRATO_ATIVO = " & (Me.cmb_Situacao.SelectedIndex - 1) & ")"
            End If

            If IsNumeric(Me.txtContrato.Text) Then
                Filtro += $" AND (CD_CONTRATO = {Me.txtContrato.Text})"
            End If

            If IsNumeric(Me.txtGrupoEntidade.Text) Then
                Filtro += $" AND (CD_GRUPO = {Me.txtGrupoEntidade.Text})"
            End If

            If IsNumeric(Me.txtOrigemEntidade.Text) Then
                Filtro += $" AND (CD_ORIGEM = {Me.txtOrigemEntidade.Text})"
            End If


            If IsNumeric(Me.txtCarteira.Text) Then
                Filtro += $" AND (CD_CARTEIRA = {Me.txtCarteira.Text})"
            End If

            If IsNumeric(Me.txtFormaPagamento.Text) Then
                Filtro += $" AND (CD_FORMA_PAGAMENTO = {Me.txtFormaPagamento.Text})"
            End If

            If IsNumeric(Me.txtIndices.Text) Then
                Filtro += $" AND (CD_INDICE = {Me.txtIndices.Text})"
            End If

            ' Each checked month adds its own AND condition, so a contract must have every checked
            ' month flag set, e.g. checking January and July requires both X_PERIODO_JANEIRO and
            ' X_PERIODO_JULHO = 1.
            If Me.clb_Periodicidade_Contrato.GetItemChecked(0) Then CD_Periodo += " AND (X_PERIODO_JANEIRO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(1) Then CD_Periodo += " AND (X_PERIODO_FEVEREIRO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(2) Then CD_Periodo += " AND (X_PERIODO_MARCO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(3) Then CD_Periodo += " AND (X_PERIODO_ABRIL = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(4) Then CD_Periodo += " AND (X_PERIODO_MAIO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(5) Then CD_Periodo += " AND (X_PERIODO_JUNHO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(6) Then CD_Periodo += " AND (X_PERIODO_JULHO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(7) Then CD_Periodo += " AND (X_PERIODO_AGOSTO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(8) Then CD_Periodo += " AND (X_PERIODO_SETEMBRO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(9) Then CD_Periodo += " AND (X_PERIODO_OUTUBRO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(10) Then CD_Periodo += " AND (X_PERIODO_NOVEMBRO = 1)"
            If Me.clb_Periodicidade_Contrato.GetItemChecked(11) Then CD_Periodo += " AND (X_PERIODO_DEZEMBRO = 1)"

            ' Index 1 keeps contracts not set to renew, index 2 keeps those set to renew, and
            ' index 0 keeps both.
            If Me.cmbRenovarContrato.SelectedIndex = 1 Then
                Filtro += " AND (X_RENOVAR_CONTRATO = 0)"
            ElseIf Me.cmbRenovarContrato.SelectedIndex = 2 Then
                Filtro += " AND (X_RENOVAR_CONTRATO = 1)"
            End If

            ' The temporary table holds rows for many users keyed by CD_USUARIO, so this user's
            ' earlier results are deleted first to keep repeated searches from piling up rows.
            ConexaoBd.CnBanco.Execute(" DELETE FROM DBO.TMP_CONTRATOS_GESTAO_MANUTENCAO WHERE CD_USUARIO = " & Codigo_Usuario)

            ' Fixed services are copied with updated value = value + (latest index / 100) * value,
            ' e.g. VL_VALOR 1000 with a latest index of 4.5 gives 1045. With no index history,
            ' ISNULL gives 0 and the updated value equals the original. The new adjustment year is
            ' the current year when NR_ANO_REAJUSTE is null, otherwise the stored year plus one.
            ConexaoBd.CnBanco.Execute(
                "INSERT INTO dbo.TMP_CONTRATOS_GESTAO_MANUTENCAO " &
                "           (CD_USUARIO,            CD_CONTRATO, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE, DS_TIPO_SERVICO, CD_SERVICO, DS_SERVICO,VL_SERVICO,VL_SERVICO_ATUALIZADO," &
                "																							" &
                "PR_INDICE_REAJUSTE," &
                "																							   NR_MES_REAJUSTE, NR_ANO_REAJUSTE, DT_INICIAL_SERVICO, DT_FINAL_SERVICO, NR_ANO_REAJUSTE_ATUALIZADO, " &
                "                                                                                        CD_ID_SERVICO_FIXO, DT_ATUALIZACAO, DT_REAJUSTE_VALOR, CD_CARTEIRA,          CD_FORMA_PAGAMENTO,          CD_GRUPO, CD_ORIGEM, CD_INDICE) " &
                "SELECT														" & Codigo_Usuario & ", CD_CONTRATO, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE,'FIXO',           CD_SERVICO, DS_SERVICO,VL_VALOR,  VL_VALOR + ((ISNULL((SELECT TOP 1 VL_INDICE FROM dbo.SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE CD_INDICE = DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_INDICE ORDER BY DT_LANCAMENTO DESC),0 ) /100) *  VL_VALOR) AS VL_SERVICO_ATUALIZADO, " &
                "ISNULL((SELECT TOP 1 VL_INDICE FROM dbo.SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE CD_INDICE = DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS.CD_INDICE ORDER BY DT_LANCAMENTO DESC),0) AS PR_INDICE_REAJUSTE, NR_MES_REAJUSTE, NR_ANO_REAJUSTE, DT_INICIO         , DT_FIM          , " &
                "CASE WHEN NR_ANO_REAJUSTE IS NULL THEN YEAR(GETDATE()) ELSE NR_ANO_REAJUSTE + 1 END AS NR_ANO_REAJUSTE_ATUALIZADO,  CD_VALOR_FIXO,      DT_ATUALIZACAO, DT_REAJUSTE_VALOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_GRUPO, CD_ORIGEM, CD_INDICE FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE " & Filtro & CD_Periodo)

            ' Variable services are added only when no month is checked, so checking any month
            ' limits the result to fixed services.
            If Trim(CD_Periodo) = "" Then
                ' Same formula and year rule as the fixed insert, using VL_UNITARIO and
                ' CD_VALOR_VARIAVEL, with rows tagged 'VARIAVEL'.
                ConexaoBd.CnBanco.Execute(
                    "INSERT INTO dbo.TMP_CONTRATOS_GESTAO_MANUTENCAO " &
                    "           (CD_USUARIO,            CD_CONTRATO, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE, DS_TIPO_SERVICO, CD_SERVICO, DS_SERVICO,VL_SERVICO,VL_SERVICO_ATUALIZADO," &
                    "																							" &
                    "          PR_INDICE_REAJUSTE," &
                    "																							" &
                    "NR_MES_REAJUSTE, NR_ANO_REAJUSTE, DT_INICIAL_SERVICO, DT_FINAL_SERVICO,         NR_ANO_REAJUSTE_ATUALIZADO, " &
                    "                                CD_ID_SERVICO_FIXO, DT_ATUALIZACAO, DT_REAJUSTE_VALOR, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_GRUPO, CD_ORIGEM, CD_INDICE) " &
                    "SELECT														" & Codigo_Usuario & ", CD_CONTRATO, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE,'VARIAVEL',       CD_SERVICO, DS_SERVICO,VL_UNITARIO,  VL_UNITARIO + ((ISNULL((SELECT TOP 1 VL_INDICE FROM dbo.SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE CD_INDICE = DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_INDICE ORDER BY DT_LANCAMENTO DESC),0 ) /100) *  VL_UNITARIO) AS VL_SERVICO_ATUALIZADO, " &
                    "ISNULL((SELECT TOP 1 VL_INDICE FROM dbo.SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE CD_INDICE = DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS.CD_INDICE ORDER BY DT_LANCAMENTO DESC),0) AS PR_INDICE_REAJUSTE, NR_MES_REAJUSTE, NR_ANO_REAJUSTE, DT_INICIO         , DT_FIM          , " &
                    "CASE WHEN NR_ANO_REAJUSTE IS NULL THEN YEAR(GETDATE()) ELSE NR_ANO_REAJUSTE + 1 END AS NR_ANO_REAJUSTE_ATUALIZADO,  CD_VALOR_VARIAVEL, DT_ATUALIZACAO, DT_REAJUSTE_VALOR, CD_FORMA_PAGAMENTO, CD_CARTEIRA, CD_GRUPO, CD_ORIGEM, CD_INDICE FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE " & Filtro)
            End If

            ' From here the filter targets the temporary table, starting with this user's rows
            ' only.
            Filtro = " WHERE CD_USUARIO = " & Codigo_Usuario & ""

            ' Index 1 shows only fixed rows, index 2 only variable rows, and 0 shows both.
            If Me.cmb_TipoServico.SelectedIndex = 1 Then
                Filtro += " AND (DS_TIPO_SERVICO = 'FIXO')"
            ElseIf Me.cmb_TipoServico.SelectedIndex = 2 Then
                Filtro += " AND (DS_TIPO_SERVICO = 'VARIAVEL')"
            End If

            ' The service filter runs on the temporary table, so it applies to both fixed and
            ' variable rows.
            If Trim(Me.txt_Servico.Text <> "") AndAlso IsNumeric(Me.txt_Servico.Text) Then
                Filtro += "AND (CD_SERVICO = " & Me.txt_Servico.Text & ")"
            End If

            Dim rs As New RecordsetClass

            ' The dataset is cleared before refilling so rows from the previous search do not stay
            ' in the grid.
            Ds_Nota.Clear()

            ' The table name passed here is the one used as the binding source's DataMember below.
            Set_Data_Pesquisa("SELECT * FROM DBO.TMP_CONTRATOS_GESTAO_MANUTENCAO " & Filtro & "", Ds_Nota, "TMP_CONTRATOS_GESTAO_MANUTENCAO", 0)

            Bs_Nota.DataSource = Ds_Nota
            Bs_Nota.DataMember = Ds_Nota.Tables("TMP_CONTRATOS_GESTAO_MANUTENCAO").TableName

            dgv_Nota.DataSource = Bs_Nota

            ' The update group is shown only when the search returned rows.
            If dgv_Nota.RowCount > 0 Then
                grb_Atualizacao.Visible = True

                Call Ajusta_Tamanho_Componente()
            Else
                grb_Atualizacao.Visible = False

                If grb_Atualizacao.Visible Then Call Ajusta_Tamanho_Componente()
            End If

            Loading_Fim(False)

            Dim Ordem As String = String.Empty

            ' The saved filter is the temporary-table one (user, service type and service), not
            ' the view filter built above.
            FiltroManutencaoContrato = Filtro

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
