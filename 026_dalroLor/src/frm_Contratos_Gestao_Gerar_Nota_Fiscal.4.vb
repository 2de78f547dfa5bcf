' Loads the contract grid used to pick contracts for billing by turning the form's filter fields
' into three SQL condition strings: one for fixed contract values, one for variable values and one
' for the final listing. It rebuilds the current user's rows in TMP_CONTRATOS_GESTAO from the
' first two, keyed by CD_USUARIO so users sharing the table touch only their own rows. It then
' offers to keep only contracts due for readjustment and runs the form's other loaders. Next it
' fills Ds_Titulos from SRE_TMP_CONTRATOS_GESTAO and binds it to the grid and navigator through
' Bs_Titulos. Form-level state such as Filtro_Pesquisa, Ds_Mes and Ds_Titulos is written here and
' stays set after the call.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Mivorio.Funcoes.GeradorSenhas
Imports System.Reflection
Imports Mivorio.My.Resources
Imports System.Data.OleDb
Imports System.Globalization
Imports System.ComponentModel
Imports System.Windows.Forms.ListView
Imports Mivorio.PequenasEmpresas
Imports Mivorio.Empresarial.Entities.Constantes
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Vendas
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Constantes.Contratos
Imports Mivorio.Empresarial.Negocios.Administrativo
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.Negocios.Estoque
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Repositorio.Contabil
Imports Mivorio.Empresarial.Repositorio.Administrativo
Imports Mivorio.Empresarial.Entities.Constantes.Faturamento
Imports Mivorio.Empresarial.Entities.TelasFrom
Imports Mivorio.PequenasEmpresas.Constantes
Imports Mivorio.Empresarial.Entities.Telas.Faturamento
Imports Mivorio.Empresarial.Repositorio.Alteradores
Imports Mivorio.Empresarial.Negocios.Administrativo.Alteradores

Partial Public Class frm_Contratos_Gestao_Gerar_Nota_Fiscal
    Inherits System.Windows.Forms.Form

    ' Items of cmbOrigemServico: all, fixed, variable.
    Private Enum ePesquisarOrigemServico
        ''' <summary>
        ''' These values are compared with cmbOrigemServico.SelectedIndex, so they must follow the
        ''' combo's item order: 0 runs both temp-table inserts, 1 only the fixed insert and 2 only
        ''' the variable insert.
        ''' </summary>
        FixoVariavel = 0
        Fixo = 1
        Variavel = 2
    End Enum

    ''' <summary>
    ''' With X_Inserir False the temp table is not rebuilt, and the grid shows whatever rows this
    ''' user already has there, re-filtered. A non-empty Filtro_OS_Agrupada replaces every
    ''' field-based filter with the caller's condition.
    ''' </summary>
    Private Sub Carrega_Grid(ByVal X_Inserir As Boolean, Optional ByVal Filtro_OS_Agrupada As String = "")

        ' Opened with a client-side cursor further down so that RecordCount holds the real number
        ' of pending-readjustment rows.
        Dim Rst_Geral As ADODB.Recordset

        ' Expected in the shape "dd/MM/yyyy à dd/MM/yyyy", which is the shape built when billing
        ' mode 4 is chosen. Later code reads it by position: Mid(…, 1, 10) is the first date and
        ' Mid(…, 14, 24) the second, skipping " à ". For "01/03/2024 à 31/03/2024" these give
        ' 01/03/2024 and 31/03/2024.
        Dim Ds_Mes_Anterior As String = frm_Principal.st_Periodo.Text

        Try

            ' Clears any error text left on these fields before the error-provider check below
            ' decides whether the load may go on.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SerieNF, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "", ErrorIconAlignment.MiddleLeft)

            ' In this mode the month typed in txt_Mes is required. A value outside 1..12 gets an
            ' error message and is blanked, and the check below then stops the load.
            If X_Servico_Sem_Faturamento_Mes Then

                ' Non-numeric input ends the load right here, before any SQL is built.
                If Not IsNumeric(txt_Mes.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Mes, "", ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                ElseIf CDbl(txt_Mes.Text) < 1 Or CDbl(txt_Mes.Text) > 12 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Mes, "Valor Inválido. Digite um Mês Válido.", ErrorIconAlignment.MiddleLeft)
                    txt_Mes.Text = ""
                Else
                    ' Kept in the form-level Ds_Mes for use outside this method.
                    Ds_Mes = CDbl(txt_Mes.Text)
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Mes, "", ErrorIconAlignment.MiddleLeft)
                End If

            End If

            ' Any field still carrying an error stops the load before the temp table is touched,
            ' and focus moves to the first faulty field.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Buscando Data Atual do Servidor."
            Application.DoEvents()

            ' Server date as text, used only for the contract-validity conditions below.
            Dim Dt_Servidor As String = Funcoes.Busca_DataHora_Servidor(1)
            Dim Ds_SQL As String = ""
            Dim Ds_SQL_Select As String = ""
            Dim Ds_SQL_Select_Valor_Variavel As String = ""

            ' Billing mode index 4 with a numeric month replaces the period with a single-day
            ' range on the server date, e.g. "10/05/2024 à 10/05/2024", so every period-based
            ' condition below collapses to that day.
            If cmb_Forma_Faturamento.SelectedIndex = 4 Then
                If IsNumeric(txt_Mes.Text) Then
                    Ds_Mes_Anterior = String.Format("{0} à {1}", Format(Funcoes.Busca_DataHora_Servidor(1), "dd/MM/yyyy"), Format(Funcoes.Busca_DataHora_Servidor(1), "dd/MM/yyyy"))
                End If

            End If

            ' The three filters start from conditions that are always true, so every later clause
            ' can simply be appended with AND.
            If Trim(Filtro_OS_Agrupada) = "" Then

                Ds_SQL_Select = "(CD_CONTRATO >= 0)"
                Filtro_Pesquisa = "(CD_CONTRATO >= 0)"

                Ds_SQL_Select_Valor_Variavel = "(CD_VALOR_VARIAVEL >= 0)"

                If Trim(txt_Filial.Text) <> "" Then
                    ' Keeps only numeric parts of the semicolon list and writes them in invariant
                    ' form. For example, "1;x;2" becomes "1;2", which the Replace below turns into
                    ' "CD_FILIAL = 1 OR CD_FILIAL = 2". If no part is numeric, no filial condition
                    ' is added.
                    Dim Filiais As String = String.Join(";", txt_Filial.Text.Split(";"c).Where(Function(Parte) IsNumeric(Parte)).Select(Function(Parte) CDec(Parte).ToString(CultureInfo.InvariantCulture)))
                    If Filiais <> "" Then Filtro_Pesquisa &= " AND CD_CONTRATO IN ( SELECT CD_CONTRATO FROM TBL_CONTRATOS_GESTAO WHERE (CD_FILIAL = " & Replace(Filiais, ";", " OR CD_FILIAL = ") & "))"
                End If

                If X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then

                    ' Variable values must end inside the main form's period. For "01/03/2024 à
                    ' 31/03/2024" this gives DT_FIM BETWEEN '2024-03-01' AND '2024-03-31'. Style
                    ' 102 of CONVERT reads the yyyy-MM-dd text as a date.
                    Ds_SQL_Select_Valor_Variavel &= " AND (DT_FIM BETWEEN CONVERT(DATETIME, '" & Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd") & "', 102))"

                End If

                If X_Filtrar_Dt_Login_Vl_Fixo_Contrato Then

                    ' The same period applied to the end of the fixed value's validity.
                    Ds_SQL_Select &= " AND (DT_FIM_FIXO BETWEEN CONVERT(DATETIME, '" & Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 1, 10)), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd") & "', 102))"

                End If

                'Valida Vigencia do Servidor
                If X_Validar_Dt_Servidor_Validade_Contrato Then
                    ' For fixed values both end dates must be on or after today's server date, and
                    ' a NULL end date fails the comparison. The listing filter and the variable
                    ' filter below accept NULL DT_FIM as still valid.
                    Ds_SQL_Select &= " AND (DT_FIM >= CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor), "yyyy-MM-dd") & "', 102))"
                    Ds_SQL_Select &= " AND (DT_FIM_FIXO >= CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor), "yyyy-MM-dd") & "', 102))"

                    Filtro_Pesquisa &= " AND (DT_FIM >= CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor), "yyyy-MM-dd") & "', 102) OR DT_FIM IS NULL)"

                    'ValorVarivel
                    Ds_SQL_Select_Valor_Variavel &= " AND (DT_FIM >= CONVERT(DATETIME, '" & Format(CDate(Dt_Servidor), "yyyy-MM-dd") & "', 102) OR DT_FIM IS NULL)"

                End If

                ' Set to False only in linked-observation mode when at least one month is checked.
                ' That turns off the emission-date range and the exact-year rewrite further down.
                Dim Valida_Periodo As Boolean = True

                If Not X_Obs_Contrato_Vinculado Then

                    ' Each checked month adds its own AND clause, so checking several months
                    ' requires a contract to be flagged for all of them. Each clause also requires
                    ' the fixed end year to be at least the year of the period's end date.
                    If clb_Periodo.GetItemChecked(0) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_JANEIRO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(1) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_FEVEREIRO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(2) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_MARCO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(3) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_ABRIL = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(4) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_MAIO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(5) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_JUNHO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(6) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_JULHO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(7) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_AGOSTO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(8) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_SETEMBRO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(9) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_OUTUBRO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(10) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_NOVEMBRO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                    If clb_Periodo.GetItemChecked(11) Then
                        Ds_SQL_Select &= "AND (X_PERIODO_DEZEMBRO = 1) AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")"
                    End If

                Else

                    ' In linked-observation mode the checked months are OR-ed instead. For
                    ' example, January and March give " AND (X_PERIODO_JANEIRO = 1 OR
                    ' X_PERIODO_MARCO = 1)".
                    If clb_Periodo.GetItemChecked(0) Or
                           clb_Periodo.GetItemChecked(1) Or
                           clb_Periodo.GetItemChecked(2) Or
                           clb_Periodo.GetItemChecked(3) Or
                           clb_Periodo.GetItemChecked(4) Or
                           clb_Periodo.GetItemChecked(5) Or
                           clb_Periodo.GetItemChecked(6) Or
                           clb_Periodo.GetItemChecked(7) Or
                           clb_Periodo.GetItemChecked(8) Or
                           clb_Periodo.GetItemChecked(9) Or
                           clb_Periodo.GetItemChecked(10) Or
                           clb_Periodo.GetItemChecked(11) Then

                        If IsDate(txt_DtInicial_Emissao.Text) Then
                            ' Here the year lower bound comes from the initial emission date
                            ' rather than from the period text.
                            Ds_SQL_Select &= "AND (YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd"))) & ")"
                        End If

                        Ds_SQL_Select &= " AND ("

                        If clb_Periodo.GetItemChecked(0) Then
                            Ds_SQL_Select &= "X_PERIODO_JANEIRO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(1) Then
                            Ds_SQL_Select &= "X_PERIODO_FEVEREIRO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(2) Then
                            Ds_SQL_Select &= "X_PERIODO_MARCO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(3) Then
                            Ds_SQL_Select &= "X_PERIODO_ABRIL = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(4) Then
                            Ds_SQL_Select &= "X_PERIODO_MAIO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(5) Then
                            Ds_SQL_Select &= "X_PERIODO_JUNHO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(6) Then
                            Ds_SQL_Select &= "X_PERIODO_JULHO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(7) Then
                            Ds_SQL_Select &= "X_PERIODO_AGOSTO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(8) Then
                            Ds_SQL_Select &= "X_PERIODO_SETEMBRO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(9) Then
                            Ds_SQL_Select &= "X_PERIODO_OUTUBRO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(10) Then
                            Ds_SQL_Select &= "X_PERIODO_NOVEMBRO = 1 OR "
                        End If

                        If clb_Periodo.GetItemChecked(11) Then
                            Ds_SQL_Select &= "X_PERIODO_DEZEMBRO = 1 OR "
                        End If

                        ' Drops the trailing " OR " (four characters) left by the last checked
                        ' month and closes the group.
                        Ds_SQL_Select = Mid(Ds_SQL_Select, 1, Len(Ds_SQL_Select) - 4) & ")"

                    End If

                    'ObsContrato Vinculado
                    If X_Obs_Contrato_Vinculado Then
                        If clb_Periodo.GetItemChecked(0) Or
                               clb_Periodo.GetItemChecked(1) Or
                               clb_Periodo.GetItemChecked(2) Or
                               clb_Periodo.GetItemChecked(3) Or
                               clb_Periodo.GetItemChecked(4) Or
                               clb_Periodo.GetItemChecked(5) Or
                               clb_Periodo.GetItemChecked(6) Or
                               clb_Periodo.GetItemChecked(7) Or
                               clb_Periodo.GetItemChecked(8) Or
                               clb_Periodo.GetItemChecked(9) Or
                               clb_Periodo.GetItemChecked(10) Or
                               clb_Periodo.GetItemChecked(11) Then

                            Valida_Periodo = False

                        End If

                    End If

                End If

                ' Both emission date fields are converted here, so the range applies only when
                ' both hold a date.
                If IsDate(txt_DtInicial_Emissao.Text) AndAlso IsDate(txt_DtFinal_Emissao.Text) Then

                    ' Contracts must start inside the emission range on both the general start
                    ' date and the fixed-value start date.
                    If Valida_Periodo Then

                        If X_Buscar_Notas_QTD_Vinculado_Contrato Then
                            'Dt Inicio 
                            Ds_SQL_Select &= " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                        Else

                            Ds_SQL_Select &= " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                        End If

                        Ds_SQL_Select &= " AND (DT_INICIO_FIXO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"

                    End If

                    ' The listing filter gets the start-date range only outside the QTD-linked
                    ' mode.
                    If Not X_Buscar_Notas_QTD_Vinculado_Contrato Then

                        If Valida_Periodo Then
                            Filtro_Pesquisa &= " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"
                        End If

                    End If

                    'ValorVarivel
                    If Not X_Filtrar_Dt_Login_Vl_Variavel_Contrato Then
                        Ds_SQL_Select_Valor_Variavel &= " AND (DT_INICIO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"

                    End If

                    If Valida_Periodo Then
                        ' Rewrites each year clause built in the non-linked month branch from ">="
                        ' to "=". With a period ending in 2024, "(YEAR(DT_FIM_FIXO) >= 2024)"
                        ' becomes "(YEAR(DT_FIM_FIXO) = 2024)". The search text is rebuilt from
                        ' the same period value, so it matches exactly.
                        Ds_SQL_Select = Replace(Ds_SQL_Select, "(YEAR(DT_FIM_FIXO) >= " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")", "(YEAR(DT_FIM_FIXO) = " & Year(CDate(Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd"))) & ")")
                    End If

                    If Not X_Buscar_Notas_QTD_Vinculado_Contrato Then

                        ' Adds the fixed start range unless fixed values are already limited by
                        ' the login period.
                        If Not X_Filtrar_Dt_Login_Vl_Fixo_Contrato Then

                            Ds_SQL_Select &= " AND (DT_INICIO_FIXO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial_Emissao.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal_Emissao.Text), "yyyy-MM-dd") & "', 102))"

                        End If

                    End If

                End If

                ' Unless the header start-date filter flag is set, fixed values must have started
                ' by the end of the main form's period.
                If Not X_Buscar_Notas_QTD_Vinculado_Contrato Then
                    If Not X_Filtrar_Data_Inicial_Cabecalho_Contrato Then

                        Ds_SQL_Select &= " AND (DT_INICIO_FIXO <= CONVERT(DATETIME, '" & Format(CDate(Microsoft.VisualBasic.Mid(Ds_Mes_Anterior, 14, 24)), "yyyy-MM-dd") & "', 102))"
                    End If


                End If

                ' Numeric-only text boxes are inserted into the SQL as typed. The listing filter
                ' uses a table-qualified column that is needed by the quote update below and
                ' stripped before the final grid query.
                If IsNumeric(txt_Entidade.Text) Then

                    Ds_SQL_Select &= " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"
                    Filtro_Pesquisa &= String.Format(" AND (TBL_CONTRATOS_GESTAO.CD_ENTIDADE = {0})", txt_Entidade.Text)
                    Ds_SQL_Select_Valor_Variavel &= " AND (CD_ENTIDADE = " & txt_Entidade.Text & ")"

                End If

                If Trim(txt_Servico.Text) <> "" Then

                    ' Built the same way as the filial list, e.g. "10;20" becomes "CD_SERVICO = 10
                    ' OR CD_SERVICO = 20". Fixed and variable rows are matched through their own
                    ' value tables.
                    Dim Servicos As String = String.Join(";", txt_Servico.Text.Split(";"c).Where(Function(Parte) IsNumeric(Parte)).Select(Function(Parte) CDec(Parte).ToString(CultureInfo.InvariantCulture)))

                    'Valor Fixo
                    Ds_SQL_Select &= " AND CD_SERVICO IN ( SELECT CD_SERVICO FROM TBL_CONTRATOS_GESTAO_VALORES_FIXOS WHERE (CD_SERVICO = " & Replace(Servicos, ";", " OR CD_SERVICO = ") & "))"
                    Filtro_Pesquisa &= " AND (CD_SERVICO = " & Replace(Servicos, ";", " OR CD_SERVICO = ") & ")"

                    'Valor Variavel
                    Ds_SQL_Select_Valor_Variavel &= " AND CD_SERVICO IN ( SELECT CD_SERVICO FROM TBL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE (CD_SERVICO = " & Replace(Servicos, ";", " OR CD_SERVICO = ") & "))"

                End If

                ' Contract, group, origin and best-day filters are added identically to all three
                ' condition strings.
                If IsNumeric(txt_Contrato.Text) Then
                    Ds_SQL_Select &= " AND (CD_CONTRATO = " & txt_Contrato.Text & ")"

                    Filtro_Pesquisa &= " AND (CD_CONTRATO = " & txt_Contrato.Text & ")"
                    Ds_SQL_Select_Valor_Variavel &= " AND (CD_CONTRATO = " & txt_Contrato.Text & ")"
                End If

                If IsNumeric(txt_Grupo.Text) Then
                    Ds_SQL_Select &= " AND (CD_GRUPO = " & txt_Grupo.Text & ")"

                    Filtro_Pesquisa &= " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
                    Ds_SQL_Select_Valor_Variavel &= " AND (CD_GRUPO = " & txt_Grupo.Text & ")"
                End If

                If IsNumeric(txt_Origem.Text) Then
                    Ds_SQL_Select &= " AND (CD_ORIGEM = " & txt_Origem.Text & ")"

                    Filtro_Pesquisa &= " AND (CD_ORIGEM = " & txt_Origem.Text & ")"
                    Ds_SQL_Select_Valor_Variavel &= " AND (CD_ORIGEM = " & txt_Origem.Text & ")"
                End If

                If IsNumeric(txt_Carteira_Entidade.Text) Then
                    Ds_SQL_Select &= " AND (CD_CARTEIRA_ENTIDADE = " & txt_Carteira_Entidade.Text & ")"

                    ' The listing filter reads the entity's own wallet and payment columns. Once
                    ' the "TBL_ENTIDADES." prefix is removed, the final query compares CD_CARTEIRA
                    ' and CD_FORMA_PAGAMENTO of the listing view.
                    Filtro_Pesquisa &= String.Format(" AND (TBL_ENTIDADES.CD_CARTEIRA = {0})", txt_Carteira_Entidade.Text)
                    Ds_SQL_Select_Valor_Variavel &= " AND (CD_CARTEIRA_ENTIDADE = " & txt_Carteira_Entidade.Text & ")"

                End If

                If IsNumeric(txt_FrPagto_Entidade.Text) Then
                    Ds_SQL_Select &= " AND (CD_FORMA_PAGAMENTO_ENTIDADE = " & txt_FrPagto_Entidade.Text & ")"

                    Filtro_Pesquisa &= String.Format(" AND (TBL_ENTIDADES.CD_FORMA_PAGAMENTO = {0})", txt_FrPagto_Entidade.Text)
                    Ds_SQL_Select_Valor_Variavel &= " AND (CD_FORMA_PAGAMENTO_ENTIDADE = " & txt_FrPagto_Entidade.Text & ")"

                End If

                If IsNumeric(txt_NrMelhor_Dia.Text) Then
                    Ds_SQL_Select &= " AND (NR_MELHOR_DIA = " & txt_NrMelhor_Dia.Text & ")"

                    Filtro_Pesquisa &= " AND (NR_MELHOR_DIA = " & txt_NrMelhor_Dia.Text & ")"
                    Ds_SQL_Select_Valor_Variavel &= " AND (NR_MELHOR_DIA = " & txt_NrMelhor_Dia.Text & ")"
                End If

            Else
                ' Ds_SQL_Select is empty here, so the caller's text becomes the whole fixed-value
                ' condition. It must be a complete condition because " AND …" clauses are still
                ' appended to it. The "CD_ID" listing filter also skips the quote update below.
                Ds_SQL_Select &= Filtro_OS_Agrupada
                Ds_SQL_Select_Valor_Variavel = "(CD_VALOR_VARIAVEL >= 0)"
                Filtro_Pesquisa = "(CD_ID > 0 )"
            End If

            ' The combo position itself is stored as NR_FORMA_FATURAMENTO, so the combo's item
            ' order must match the stored codes.
            If IsNumeric(cmb_Forma_Faturamento.SelectedIndex) Then
                Ds_SQL_Select &= " AND (NR_FORMA_FATURAMENTO = " & cmb_Forma_Faturamento.SelectedIndex & ")"
                Filtro_Pesquisa &= " AND (NR_FORMA_FATURAMENTO = " & cmb_Forma_Faturamento.SelectedIndex & ")"
                Ds_SQL_Select_Valor_Variavel &= " AND (NR_FORMA_FATURAMENTO = " & cmb_Forma_Faturamento.SelectedIndex & ")"
            End If

            ' Rows with zero or negative quantity never reach the grid.
            Filtro_Pesquisa &= " AND (NR_QUANTIDADE > 0)"

            ' Runs before the table prefixes are stripped, so AtualizarCotacaoContratos receives
            ' the qualified filter.
            If Not Filtro_Pesquisa.Contains("CD_ID") Then
                AtualizarCotacaoContratos(Filtro_Pesquisa)
            End If

            Procedures.Loading_Inicia()

            ' Fixed values are taken only while today's date on the database server lies inside
            ' their fixed validity window. This also holds in the grouped-OS case.
            Ds_SQL_Select &= " AND CONVERT(DATE,GETDATE()) BETWEEN DT_INICIO_FIXO AND DT_FIM_FIXO"

            If X_Inserir Then

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()

                ' Removes only this user's rows before refilling, so a rerun never duplicates
                ' lines.
                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE CD_USUARIO = " & Codigo_Usuario)


                If cmbOrigemServico.SelectedIndex = ePesquisarOrigemServico.FixoVariavel Or cmbOrigemServico.SelectedIndex = ePesquisarOrigemServico.Fixo Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Valores Fixos."
                    Application.DoEvents()

                    ' Line-level service, list and observation fall back to the contract's own
                    ' values when the line has none. VL_UNITARIO receives the view's VL_TOTAL, and
                    ' VL_TOTAL is quantity times that value: quantity 2 and 150.00 give unit
                    ' 150.00 and total 300.00.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO (CD_CONTRATO,     CD_USUARIO,          DS_ORIGEM, DT_INICIO,      DT_FIM,      NR_CONTRATO, NR_MES_REAJUSTE, NR_ANO_REAJUSTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS_VALOR_FIXO_VARIAVEL, DS_COMPLEMENTO_VALOR_FIXO_VARIAVEL, CD_ENTIDADE, DS_ENTIDADE, CD_LISTA_SERVICO,                                                                        CD_SERVICO,                                                            DS_SERVICO,                                                                    DS_OBS,                                                                                                               NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL,                                  CD_VALOR_FIXO, NR_FORMA_FATURAMENTO, VL_CONVERTIDO)" &
                                "SELECT                                CD_CONTRATO, " & Codigo_Usuario & ", 'FIXO',     DT_INICIO_FIXO, DT_FIM_FIXO, NR_CONTRATO, NR_MES_REAJUSTE, NR_ANO_REAJUSTE, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_OBS_VALOR_FIXO,          DS_COMPLEMENTO_VALOR_FIXO,          CD_ENTIDADE, DS_ENTIDADE, CASE WHEN CD_LISTA_SERVICO > 0 THEN CD_LISTA_SERVICO ELSE CD_LISTA_SERVICO_CONTRATO END, CASE WHEN CD_SERVICO > 0 THEN CD_SERVICO ELSE CD_SERVICO_CONTRATO END, CASE WHEN DS_SERVICO IS NOT NULL THEN DS_SERVICO ELSE DS_SERVICO_CONTRATO END, CASE WHEN DS_OBS_SERVICO IS NOT NULL THEN LTRIM(RTRIM(DS_OBS_SERVICO)) ELSE DS_OBS END AS DS_OBS, NR_QUANTIDADE, VL_TOTAL,   " &
                                "(NR_QUANTIDADE * VL_TOTAL),                 CD_VALOR_FIXO, NR_FORMA_FATURAMENTO, VL_CONVERTIDO " &
                                "FROM DBO.SEL_CONTRATOS_GESTAO_GERAR_NF WHERE (" & Ds_SQL_Select & ")")

                End If
                ' Variable values must belong to an active contract and be valid today. This
                ' condition is appended even when no insert follows, but only the variable insert
                ' reads it.
                Ds_SQL_Select_Valor_Variavel &= " AND X_CONTRATO_ATIVO = 1 AND CONVERT(DATE,GETDATE()) BETWEEN DT_INICIO AND DT_FIM"

                If cmbOrigemServico.SelectedIndex = ePesquisarOrigemServico.FixoVariavel Or cmbOrigemServico.SelectedIndex = ePesquisarOrigemServico.Variavel Then
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Valores Variáveis."
                    Application.DoEvents()

                    ' DS_OBS fills both observation columns and DS_REFERENTE becomes the
                    ' complement text. The total is quantity times unit price, e.g. 3 × 40.00 =
                    ' 120.00.
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_CONTRATOS_GESTAO (CD_CONTRATO,     CD_USUARIO,          DS_ORIGEM, DT_INICIO, DT_FIM, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE, CD_LISTA_SERVICO, CD_SERVICO, DS_SERVICO, DS_OBS, DS_OBS_VALOR_FIXO_VARIAVEL, DS_COMPLEMENTO_VALOR_FIXO_VARIAVEL, NR_QUANTIDADE, VL_UNITARIO,  VL_TOTAL,                     VL_MATERIAIS, CD_VALOR_VARIAVEL, NR_FORMA_FATURAMENTO, VL_CONVERTIDO)" &
                                "SELECT                                CD_CONTRATO, " & Codigo_Usuario & ", 'VARIAVEL', DT_INICIO, DT_FIM, NR_CONTRATO, CD_ENTIDADE, DS_ENTIDADE, CD_LISTA_SERVICO, CD_SERVICO, DS_SERVICO, DS_OBS, DS_OBS,                     DS_REFERENTE,                       NR_QUANTIDADE, VL_UNITARIO, (NR_QUANTIDADE * VL_UNITARIO), VL_MATERIAIS, CD_VALOR_VARIAVEL, NR_FORMA_FATURAMENTO,  VL_CONVERTIDO " &
                                "FROM DBO.SEL_CONTRATOS_GESTAO_VALORES_VARIAVEIS WHERE (" & Ds_SQL_Select_Valor_Variavel & ")")

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos Mês/Ano Reajuste."
            Application.DoEvents()

            Rst_Geral = New ADODB.Recordset
            With Rst_Geral
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Finds this user's inserted rows whose readjustment month and year equal those of the
            ' login date. A login date of 15/03/2024 matches NR_MES_REAJUSTE = 3 and
            ' NR_ANO_REAJUSTE = 2024.
            Ds_SQL = "SELECT CD_CONTRATO, NR_CONTRATO, NR_MES_REAJUSTE, NR_ANO_REAJUSTE FROM DBO.TMP_CONTRATOS_GESTAO WHERE (NR_MES_REAJUSTE = " & Month(CDate(Dt_Servidor_Login)) & ") AND (NR_ANO_REAJUSTE = " & Year(CDate(Dt_Servidor_Login)) & ") AND (CD_USUARIO = " & Codigo_Usuario & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Geral, Ds_SQL)
            Ds_SQL = String.Empty

            If Rst_Geral.RecordCount > 0 Then
                ' The default button is No, so pressing Enter keeps all rows.
                If MsgBox("EXISTEM CONTRATOS COM REAJUSTES PENDENTES! " & vbCrLf & vbCrLf &
                      "VISUALIZAR SOMENTE ESSES CONTRATOS?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then

                    frm_Principal.st_Status.Text = "Aguarde... Selecionado Contratos Mês/Ano Reajuste Pendênte."
                    Application.DoEvents()

                    ' Answering Yes deletes every other row of this user, leaving only contracts
                    ' due for readjustment for the grid query.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_CONTRATOS_GESTAO WHERE ((NR_MES_REAJUSTE <> " & Month(CDate(Dt_Servidor_Login)) & ") OR (NR_ANO_REAJUSTE <> " & Year(CDate(Dt_Servidor_Login)) & ")) AND (CD_USUARIO = " & Codigo_Usuario & ")")
                End If
            End If
            With Rst_Geral
                .Close()
            End With
            Rst_Geral = Nothing

            ' Both loaders run after the temp rows exist and before the grid query, so anything
            ' they write to those rows shows up in the grid.
            If X_Servico_Sem_Faturamento_Mes Then
                Contratos_Sem_Faturamento_Mes()
            End If
            Busca_Contrato_Vinculados(txt_Entidade.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contratos."
            Application.DoEvents()

            ' Cleared so that Fill below does not add rows on top of the previous search.
            Ds_Titulos.Clear()

            ' The listing view has unqualified columns, so the table prefixes used for the quote
            ' update are removed here.
            Filtro_Pesquisa = Filtro_Pesquisa.Replace("TBL_CONTRATOS_GESTAO.", "").Replace("TBL_ENTIDADES.", "")

            ' RetornarFiltroServicosEmitidos supplies an expression that is compared with zero.
            ' The comparison is "= 0" when ServicoSemFaturamentoMes is set and ">= 0" otherwise.
            ' Rows are ordered by entity and then by origin.
            Ds_SQL = $"SELECT * FROM DBO.SRE_TMP_CONTRATOS_GESTAO " &
                    $"WHERE ({Filtro_Pesquisa}) " &
                    $"AND (CD_USUARIO = {Codigo_Usuario}) " &
                    $"AND ({RetornarFiltroServicosEmitidos()}) " &
                    $"{IIf(_configuracoesFaturamento.ServicoSemFaturamentoMes, "=", ">=")} 0 ORDER BY DS_ENTIDADE, DS_ORIGEM"

            ' The adapter opens its own OLE DB connection from the ADODB connection string, so it
            ' sees rows already written by the statements above.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Ds_SQL, ConexaoBd.CnBanco.ConnectionString)
            Dt_Adapter.Fill(Ds_Titulos, "DBO.SRE_TMP_CONTRATOS_GESTAO")

            Bs_Titulos.DataSource = Ds_Titulos
            ' The DataMember must match the table name given to Fill above.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.SRE_TMP_CONTRATOS_GESTAO").TableName

            ' Navigator and grid share one BindingSource, so moving in either one moves the other.
            nav_Bar.BindingSource = Bs_Titulos
            dgv_Contratos.DataSource = Bs_Titulos

            If dgv_Contratos.RowCount > 0 Then
                Dim i As Integer

                For i = 0 To dgv_Contratos.RowCount - 1
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Cliente Inativo."
                    Application.DoEvents()
                    ' For an inactive client the display name is overwritten. A checked X_GERAR is
                    ' cleared in the temp table, matched by CD_ID and user, and in the grid so
                    ' both agree. The row is then locked so it cannot be checked again.
                    If dgv_Contratos.Rows(i).Cells("X_ATIVO").Value = False Then
                        dgv_Contratos.Rows(i).Cells("DS_FANTASIA").Value = "CLIENTE BLOQUEADO [INATIVO]"
                        If dgv_Contratos.Rows(i).Cells("X_GERAR").Value = True Then
                            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Cliente Inativo."
                            Application.DoEvents()
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_CONTRATOS_GESTAO SET X_GERAR = 0 WHERE CD_ID = " & dgv_Contratos.Rows(i).Cells("CD_ID").Value & " AND CD_USUARIO = " & Codigo_Usuario)
                            dgv_Contratos.Rows(i).Cells("X_GERAR").Value = False
                        End If
                        dgv_Contratos.Rows(i).ReadOnly = True
                    End If
                Next i

            End If

            ' Reached only when every step above succeeds.
            Procedures.Loading_Fim()

            Ds_SQL = String.Empty
            Ds_SQL_Select = String.Empty

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors from any step, including the SQL statements, are reported with this method's
            ' name. Deletes and inserts already executed are not undone.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
