' Builds the data behind the weapon and ammunition map reports for the current user, then calls
' Relatorio to show it. MapaPF turns the form's date, company, branch, product, calibre, group,
' entity and control-type choices into several SQL WHERE fragments. Each fragment is qualified for
' a different table or view. It then clears this user's temporary tables, runs a stored procedure,
' and copies filtered rows into the report tables. Depending on the chosen report and layout it
' adds sales, outgoing or incoming rows, every one tagged with Codigo_Usuario. The order is fixed:
' filters, cleanup, procedure, inserts, then Relatorio.
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.BD.ConexaoBd
Imports Mivorio.Empresarial.Bibliotecas.Historico
Imports Mivorio.Empresarial.Bibliotecas.Validadores
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.UI.Procedures
Imports Mivorio.Empresarial.UI.Validadores
Imports System.IO.File
Imports System.Text
Imports System.Drawing.Printing
Imports Mivorio.FormBase
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports Microsoft.Web.WebView2.Core
Imports System.Net.Http.Headers
Imports System.Net.Http


Partial Public Class frm_Rel_Armamentos_Mapas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs entirely on the UI thread, and each CnBanco.Execute blocks until the server finishes.
    ''' That is why every phase first sets the status text and calls Application.DoEvents, so the
    ''' status bar repaints before the long call starts.
    ''' </summary>
    Private Sub MapaPF()
        ' Every step, including the CDate conversions and each CnBanco.Execute, sits inside this
        ' Try. The first exception therefore skips all later inserts and goes straight to
        ' Trata_Erros.
        Try
            ' The main form's status bar is the only progress feedback the user sees. Each later
            ' phase overwrites this text with its own message.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            ' Lets pending window messages run so the new status text is painted before the
            ' database work holds the thread.
            Application.DoEvents()

            ' Starts the loading state. It is paired with the Loading_Fim(False) call made after
            ' all inserts have run.
            Call Loading_Inicia(False)

            ' Each date box that does not parse is marked on frm_Principal's shared ErrorProvider,
            ' with the icon on its left side.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            ' And evaluates both IsDate calls, but the nested If compares the dates only when both
            ' texts parse. So CDate is never reached here with an invalid text.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            ' Each fragment below targets one particular query, so the same user choice is written
            ' several times with different column prefixes. The unqualified ones feed the
            ' temp-table and view selects. The prefixed ones must match one specific FROM clause
            ' further down.
            Dim sFiltro As String = String.Empty
            Dim sFiltroCalibre As String = String.Empty
            Dim sFiltroGrupo As String = String.Empty
            Dim sFiltroOrigem As String = String.Empty
            Dim sFiltroEntidade As String = String.Empty
            Dim sFiltroEntidadeFaturamento As String = String.Empty
            Dim sFiltroData As String = String.Empty
            Dim sFiltroDataEmitidas As String = String.Empty
            Dim sFiltroDataFaturamento As String = String.Empty
            Dim sFiltroDataEntrada As String = String.Empty
            Dim sFiltroProduto As String = String.Empty
            Dim sFiltroEmpresaFilial As String = String.Empty


            ' Every checked origin item adds its code to a comma list. Trace with items 0 and 1
            ' checked: Format on an empty list gives "  , 1", and Trim leaves ", 1". The next pass
            ' gives " , 1, 2", trimmed to ", 1, 2". The leading comma is stripped after the last
            ' item.
            If ckd_Origem.GetItemChecked(0) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 1", sFiltroOrigem)) ' '- Manual
            If ckd_Origem.GetItemChecked(1) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 2", sFiltroOrigem)) ' - Compra
            If ckd_Origem.GetItemChecked(2) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 4", sFiltroOrigem)) '  'PDV
            If ckd_Origem.GetItemChecked(3) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 5", sFiltroOrigem)) '   - Bar Gerenciais
            If ckd_Origem.GetItemChecked(4) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 5", sFiltroOrigem)) '   'Venda
            If ckd_Origem.GetItemChecked(5) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 42", sFiltroOrigem)) '  'Devolução de Venda
            If ckd_Origem.GetItemChecked(6) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 41", sFiltroOrigem)) ' 'Devolucao Compra
            If ckd_Origem.GetItemChecked(7) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 43", sFiltroOrigem)) '  'Condicional de Devolução
            If ckd_Origem.GetItemChecked(8) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 46", sFiltroOrigem)) '  'Cupom Fiscal Eletrônico de Devolução
            If ckd_Origem.GetItemChecked(9) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 43", sFiltroOrigem)) '   'Condicional de Saída
            If ckd_Origem.GetItemChecked(10) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 44", sFiltroOrigem)) '  'Condicional de Entrada
            If ckd_Origem.GetItemChecked(11) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 47", sFiltroOrigem)) '  'Saida Deposito
            If ckd_Origem.GetItemChecked(12) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 100", sFiltroOrigem)) ' 'Contas a Receber
            If ckd_Origem.GetItemChecked(13) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 48", sFiltroOrigem)) ' 'Bonificação
            If ckd_Origem.GetItemChecked(14) = True Then sFiltroOrigem = Trim(String.Format(" {0}, 49", sFiltroOrigem)) ' 'Perda

            ' Runs only when at least one origin item was checked. Continuing the trace:
            ' Substring(1) of ", 1, 2" is " 1, 2", which becomes " AND (CD_ORIGEM IN ( 1, 2))".
            If Not String.IsNullOrWhiteSpace(Trim(sFiltroOrigem)) Then
                sFiltroOrigem = Trim(sFiltroOrigem)
                sFiltroOrigem = sFiltroOrigem.Substring(1, sFiltroOrigem.Length - 1)
                sFiltroOrigem = String.Format(" AND (CD_ORIGEM IN ({0}))", sFiltroOrigem)
            End If

            ' Keeps only the numeric tokens of each semicolon list and rejoins them with ";". For
            ' example "1;2;abc" becomes "1;2". This form is passed as-is to the stored procedures
            ' and is expanded into OR chains for the WHERE fragments.
            Dim sEmpresas As String = String.Join(";", ed_Empresa.Text.Split(";"c).Where(Function(x) IsNumeric(x)))
            Dim sFiliais As String = String.Join(";", ed_Filial.Text.Split(";"c).Where(Function(x) IsNumeric(x)))
            ' Single quotes are doubled because both date texts are placed inside SQL string
            ' literals below. CDate still reads the original text boxes, not these copies.
            Dim sDtInicial As String = txt_DtInicial.Text.Replace("'", "''")
            Dim sDtFinal As String = txt_DtFinal.Text.Replace("'", "''")

            ' Method index 0 selects the invoice table TBL_NOTAS_FATURAMENTO; any other index
            ' selects TBL_NOTAS_EMITIDAS. The name only prefixes the company and branch columns in
            ' sFiltroDataFaturamento. The outgoing query later picks its FROM from the same index,
            ' so the prefix always matches.
            Dim TabelaControleSerie As String = CStr(IIf(cbMetodoControleNumeroSerie.SelectedIndex = 0, "TBL_NOTAS_FATURAMENTO", "TBL_NOTAS_EMITIDAS"))
            ' The seeds are always-true material tests. Every term added afterwards can then start
            ' with " AND", whichever options are set, and a WHERE built from a fragment is never
            ' empty. The trailing vbCrLf only spaces out the generated SQL.
            sFiltroProduto = String.Format(" (CD_MATERIAL > 0){0}", vbCrLf)
            sFiltroDataFaturamento = String.Format(" (TBL_MATERIAIS.CD_MATERIAL > 0){0}", vbCrLf)
            sFiltroDataEntrada = String.Format(" (TBL_MATERIAIS.CD_MATERIAL > 0){0}", vbCrLf)
            ' Starts from the same unqualified seed. Strings are immutable, so later additions to
            ' sFiltroProduto do not reach sFiltroDataEmitidas.
            sFiltroDataEmitidas = sFiltroProduto
            sFiltroEmpresaFilial = String.Format(" (TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL > 0){0}", vbCrLf)
            ' Expands the branch list into an OR chain. With sFiliais "3;7" the product filter
            ' gets " AND (CD_FILIAL = 3 OR CD_FILIAL = 7)". The parentheses keep the OR from
            ' mixing with the surrounding AND terms. Each variant repeats the chain with the
            ' prefix its query needs.
            If Not String.IsNullOrEmpty(ed_Filial.Text) Then
                sFiltroProduto += " AND (CD_FILIAL = " + Microsoft.VisualBasic.Replace(sFiliais, ";", " OR CD_FILIAL = ") + ")"
                ' With method index 0 and branches "3;7" this adds " AND
                ' (TBL_NOTAS_FATURAMENTO.CD_FILIAL = 3 OR TBL_NOTAS_FATURAMENTO.CD_FILIAL = 7)".
                sFiltroDataFaturamento += String.Format(" AND ({0}.CD_FILIAL = {1}){2}", TabelaControleSerie, Microsoft.VisualBasic.Replace(sFiliais, ";", String.Format(" OR {0}.CD_FILIAL = ", TabelaControleSerie)), vbCrLf)
                ' The view name is spelled out because the view-based entry query joins other
                ' tables, and only the view's branch column should be tested.
                sFiltroDataEmitidas += String.Format(" AND (SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_FILIAL = {0}){1}", Microsoft.VisualBasic.Replace(sFiliais, ";", " OR SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_FILIAL = "), vbCrLf)
                sFiltroDataEntrada += " AND (TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL = " + Microsoft.VisualBasic.Replace(sFiliais, ";", " OR TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL = ") + ")"
                sFiltroEmpresaFilial += " AND (TBL_NOTAS_EMITIDAS.CD_FILIAL = " + Microsoft.VisualBasic.Replace(sFiliais, ";", " OR TBL_NOTAS_EMITIDAS.CD_FILIAL = ") + ")"
            End If

            ' Builds the same OR expansion for companies from sEmpresas. For example "1;2" gives "
            ' AND (CD_EMPRESA = 1 OR CD_EMPRESA = 2)" in the unqualified fragment.
            If Not String.IsNullOrEmpty(ed_Empresa.Text) Then
                sFiltroProduto += " AND (CD_EMPRESA = " + Microsoft.VisualBasic.Replace(sEmpresas, ";", " OR CD_EMPRESA = ") + ")"
                sFiltroDataFaturamento += String.Format(" AND ({0}.CD_EMPRESA = {1}) {2}", TabelaControleSerie, Microsoft.VisualBasic.Replace(sEmpresas, ";", String.Format(" OR {0}.CD_EMPRESA = ", TabelaControleSerie)), vbCrLf)
                sFiltroDataEmitidas += String.Format(" AND (SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_EMPRESA = {0}) {1}", Microsoft.VisualBasic.Replace(sEmpresas, ";", " OR SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_EMPRESA = "), vbCrLf)
                sFiltroDataEntrada += " AND (TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA = " + Microsoft.VisualBasic.Replace(sEmpresas, ";", " OR TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA = ") + ")"
                sFiltroEmpresaFilial += " AND (TBL_NOTAS_EMITIDAS.CD_EMPRESA = " + Microsoft.VisualBasic.Replace(sEmpresas, ";", " OR TBL_NOTAS_EMITIDAS.CD_EMPRESA = ") + ")"
            End If
            ' Products become a comma IN list rather than an OR chain, so "10;20" turns into
            ' "CD_MATERIAL IN (10,20)". Non-numeric tokens are dropped here just as for companies.
            If Not String.IsNullOrEmpty(txt_Produto.Text) Then
                ' The prefix differs per fragment because TBL_MATERIAIS, the notes view and
                ' TBL_NOTAS_EMITIDAS_ITENS each expose a CD_MATERIAL column in their own queries.
                sFiltroProduto += String.Format(" AND (CD_MATERIAL IN ({0}))", String.Join(",", txt_Produto.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroDataFaturamento += String.Format(" AND (TBL_MATERIAIS.CD_MATERIAL IN ({0}))", String.Join(",", txt_Produto.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroDataEntrada += String.Format(" AND (TBL_MATERIAIS.CD_MATERIAL IN ({0}))", String.Join(",", txt_Produto.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroDataEmitidas += String.Format(" AND (CD_MATERIAL IN ({0}))", String.Join(",", txt_Produto.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroEmpresaFilial += String.Format(" AND (TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL IN ({0}))", String.Join(",", txt_Produto.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
            End If
            ' sFiltroCalibre stays separate and is appended to the temp-table and sales selects.
            ' The outgoing fragment tests TBL_CALIBRES_ARMAMENTOS.CD_CODIGO instead, because that
            ' query reaches the calibre through a join. The incoming fragments get no calibre
            ' term.
            If Not String.IsNullOrEmpty(txtCalibre.Text) Then
                sFiltroCalibre = String.Format(" AND (CD_CALIBRE IN ({0}))", String.Join(",", txtCalibre.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroDataFaturamento += String.Format(" AND (TBL_CALIBRES_ARMAMENTOS.CD_CODIGO IN ({0}))", String.Join(",", txtCalibre.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
            End If
            ' The group term is unqualified. It is appended unchanged to the view and emitted-note
            ' fragments, while the invoice and purchase fragments get their own copies with the
            ' same text.
            If Not String.IsNullOrEmpty(txtGrupoMapa.Text) Then
                sFiltroGrupo = String.Format(" AND (CD_GRUPO_MAPA_ARMAMENTO IN ({0}))", String.Join(",", txtGrupoMapa.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroDataFaturamento += String.Format(" AND (CD_GRUPO_MAPA_ARMAMENTO IN ({0})) ", String.Join(",", txtGrupoMapa.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroDataEntrada += String.Format(" AND (CD_GRUPO_MAPA_ARMAMENTO IN ({0}))", String.Join(",", txtGrupoMapa.Text.Split(";"c).Where(Function(x) IsNumeric(x))))
                sFiltroDataEmitidas += sFiltroGrupo
                sFiltroEmpresaFilial += sFiltroGrupo
            End If

            ' Compares the displayed text, not the index. "Arma" adds control code 1 and "Munição"
            ' adds 2; any other text adds no term. The outgoing and purchase fragments are left
            ' untouched here, and the outgoing query adds its own control test in each branch.
            If cmbControleArmamento.Text = "Arma" Then
                sFiltroProduto += " AND (CD_CONTROLE_ARMAMENTO = 1)"
                sFiltroDataEmitidas += " AND (CD_CONTROLE_ARMAMENTO = 1)"
                sFiltroEmpresaFilial += " AND (CD_CONTROLE_ARMAMENTO = 1)"
            ElseIf cmbControleArmamento.Text = "Munição" Then
                sFiltroProduto += " AND (CD_CONTROLE_ARMAMENTO = 2)"
                sFiltroDataEmitidas += " AND (CD_CONTROLE_ARMAMENTO = 2)"
                sFiltroEmpresaFilial += " AND (CD_CONTROLE_ARMAMENTO = 2)"
            End If

            ' One comma list of entity codes is used under four column names. CD_CLIENTE is used
            ' for the sales views and CD_ENTIDADE for the other-notes view. The view-prefixed and
            ' TBL_NOTAS_EMITIDAS-prefixed forms are used for the entry queries. The outgoing and
            ' purchase fragments get no entity term.
            If Not String.IsNullOrEmpty(txtEntidade.Text) Then
                Dim sEntidades As String = String.Join(",", txtEntidade.Text.Split(";"c).Where(Function(x) IsNumeric(x)))
                sFiltroEntidadeFaturamento = String.Format(" AND (CD_CLIENTE IN ({0}))", sEntidades)
                sFiltroEntidade = String.Format(" AND (CD_ENTIDADE IN ({0}))", sEntidades)
                sFiltroDataEmitidas += String.Format(" AND (SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_ENTIDADE IN ({0}))", sEntidades)
                sFiltroEmpresaFilial += String.Format(" AND (TBL_NOTAS_EMITIDAS.CD_ENTIDADE IN ({0}))", sEntidades)
            End If
            ' Covers whole days: from midnight of the initial date to 23:59:59.000 of the final
            ' date, with BETWEEN inclusive at both ends. The date texts are inserted exactly as
            ' typed, apart from the quote doubling.
            sFiltroData = " AND (DT_EMISSAO BETWEEN  '" + sDtInicial + " 00:00:00.000' AND '" + sDtFinal + " 23:59:59.000')"
            ' Unqualified DT_EMISSAO here resolves against whichever notes table the outgoing
            ' query reads.
            sFiltroDataFaturamento += String.Format(" AND (DT_EMISSAO BETWEEN  '{0} 00:00:00.000' AND '{1} 23:59:59.000') {2}", sDtInicial, sDtFinal, vbCrLf)
            ' Purchase entries are filtered on the entry date DT_ENTRADA rather than on an
            ' emission date.
            sFiltroDataEntrada += " AND (TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA BETWEEN  '" + sDtInicial + " 00:00:00.000' AND '" + sDtFinal + " 23:59:59.000')"
            ' The view and emitted-note fragments receive the same unqualified DT_EMISSAO range as
            ' the sales selects.
            sFiltroDataEmitidas += sFiltroData
            sFiltroEmpresaFilial += sFiltroData
            ' Competence year and month come from the initial date alone, so a range that spans
            ' months is labelled with its first month. A text that CDate cannot convert throws
            ' here and lands in the Catch.
            Dim sAno As String = CStr(Year(CDate(txt_DtInicial.Text)))
            Dim sMes As String = String.Empty
            ' Month returns 1 to 12, so exactly one branch sets sMes. The uppercase Portuguese
            ' month name is written into DS_COMPETENCIA of every outgoing and incoming row.
            If Month(CDate(txt_DtInicial.Text)) = 1 Then
                sMes = "JANEIRO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 2 Then
                sMes = "FEVEREIRO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 3 Then
                sMes = "MARÇO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 4 Then
                sMes = "ABRIL"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 5 Then
                sMes = "MAIO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 6 Then
                sMes = "JUNHO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 7 Then
                sMes = "JULHO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 8 Then
                sMes = "AGOSTO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 9 Then
                sMes = "SETEMBRO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 10 Then
                sMes = "OUTUBRO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 11 Then
                sMes = "NOVEMBRO"
            ElseIf Month(CDate(txt_DtInicial.Text)) = 12 Then
                sMes = "DEZEMBRO"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Deletes only this user's rows, leaving other users' rows in the same shared tables.
            ' The later copies read this user's rows back from TMP_REL_MAPA_PF or TMP_REL_MAPA and
            ' append to the others. Clearing first keeps a run from mixing with the previous run's
            ' rows.
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_MAPA_PF WHERE (CD_USUARIO = {0})", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_REL_MAPA_PF WHERE (CD_USUARIO = {0})", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_MAPA WHERE (CD_USUARIO = {0})", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_REL_MAPA WHERE (CD_USUARIO = {0})", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_MAPA_PF_VENDAS_MUNICAO WHERE (CD_USUARIO = {0})", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_MAPA_PF_VENDAS_ARMAMENTO WHERE (CD_USUARIO = {0})", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_REL_MAPA_SAIDA WHERE (CD_USUARIO = {0})", Codigo_Usuario))
            CnBanco.Execute(String.Format("DELETE FROM DBO.TMP_REL_MAPA_ENTRADA WHERE (CD_USUARIO = {0})", Codigo_Usuario))

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Séries."
            Application.DoEvents()
            ' Report index 0 runs SP_MAPA_PF and any other index runs SP_MAPA. Both receive the
            ' ";" company and branch lists as quoted strings, the user code, the two day-bound
            ' timestamps and the serial-control method index as a number. The branch below that
            ' reads TMP_REL_MAPA_PF or TMP_REL_MAPA follows the same index.
            If cmb_Relatorio.SelectedIndex = 0 Then
                CnBanco.Execute(String.Format("SP_MAPA_PF '{0}', '{1}', {2}, '{3} 00:00:00.000', '{4} 23:59:59.000', {5}", sEmpresas, sFiliais, Codigo_Usuario, sDtInicial, sDtFinal, cbMetodoControleNumeroSerie.SelectedIndex))
            Else
                CnBanco.Execute(String.Format("SP_MAPA '{0}', '{1}', {2}, '{3} 00:00:00.000', '{4} 23:59:59.000', {5}", sEmpresas, sFiliais, Codigo_Usuario, sDtInicial, sDtFinal, cbMetodoControleNumeroSerie.SelectedIndex))
            End If
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            Application.DoEvents()
            ' Must run after the procedure call above, because it copies rows from the TMP_REL
            ' table the copy reads for this user.
            If cmb_Relatorio.SelectedIndex = 0 Then
                ' Copies this user's TMP_REL_MAPA_PF rows into TMP_MAPA_PF, keeping only those
                ' that pass the product, group and calibre terms. The CD_USUARIO test sits outside
                ' the parentheses, so it applies to the whole filter. Column lists are positional:
                ' a column added to one list must go in the same place in the other.
                CnBanco.Execute("INSERT INTO dbo.TMP_MAPA_PF" +
                                "(CD_MATERIAL, DS_MATERIAL, CD_CALIBRE, CALIBRE, NR_ESTOQUE_INICIAL,NR_QUANTIDADE_COMPRAS,NR_QUANTIDADE_VENDAS, NR_ESTOQUE_ATUAL, NR_SERIE,CD_EMPRESA,CD_FILIAL, CD_USUARIO, CD_TIPO_ARMAMENTO, DS_TIPO_ARMAMENTO, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, CD_CLASSIFICACAO)" +
                                " SELECT                      CD_MATERIAL, DS_MATERIAL, CD_CALIBRE, CALIBRE, NR_ESTOQUE_INICIAL,NR_QUANTIDADE_COMPRAS,NR_QUANTIDADE_VENDAS, NR_ESTOQUE_ATUAL, NR_SERIE,CD_EMPRESA,CD_FILIAL, CD_USUARIO, CD_TIPO_ARMAMENTO, DS_TIPO_ARMAMENTO, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, CD_CLASSIFICACAO" +
                                " FROM DBO.TMP_REL_MAPA_PF" +
                                " WHERE (" + sFiltroProduto + sFiltroGrupo + sFiltroCalibre + ") " +
                                "AND CD_USUARIO =" + CStr(Codigo_Usuario))

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Vendas."
                Application.DoEvents()
                ' Ammunition sales are loaded for every method index except 1.
                If cbMetodoControleNumeroSerie.SelectedIndex <> 1 Then
                    ' The view's CD_CLIENTE fills CD_ENTIDADE, and the user code is written as a
                    ' literal so each row is tagged for this user. sFiltroEntidadeFaturamento
                    ' tests CD_CLIENTE to match this view.
                    CnBanco.Execute("INSERT INTO dbo.TMP_MAPA_PF_VENDAS_MUNICAO(CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, NR_CPFCNPJ_SEM_FORMATO, CD_MATERIAL, DS_MATERIAL, CD_MARCA, DS_MARCA, CD_MODELO, DS_MODELO, CD_CALIBRE, DS_CALIBRE, " +
                                     "      CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, DT_EMISSAO, CD_CONTROLE_ARMAMENTO, DS_CONTROLE_ARMAMENTO, DS_REGISTRO_CLIENTE, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, NR_DOCUMENTO, NR_QUANTIDADE, CD_CLASSIFICACAO) " +
                                     $"SELECT                                     CD_CLIENTE , DS_ENTIDADE, NR_CPFCNPJ, NR_CPFCNPJ_SEM_FORMATO, CD_MATERIAL, DS_MATERIAL, CD_MARCA, DS_MARCA, CD_MODELO, DS_MODELO, CD_CALIBRE, DS_CALIBRE, {Codigo_Usuario}, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, DT_EMISSAO, CD_CONTROLE_ARMAMENTO, DS_CONTROLE_ARMAMENTO, DS_REGISTRO_CLIENTE, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, NR_DOCUMENTO, NR_QUANTIDADE, CD_CLASSIFICACAO FROM DBO.SEL_MAPA_PF_VENDAS_MUNICAO WHERE (" + sFiltroProduto + sFiltroGrupo + sFiltroCalibre + sFiltroEntidadeFaturamento + sFiltroData + ")")
                End If
                ' Method index 0 reads weapon sales from SEL_MAPA_PF_VENDAS_ARMAMENTO, filtered on
                ' CD_CLIENTE. Any other index reads SEL_MAPA_PF_VENDAS_ARMAMENTO_OUTRAS_NOTAS,
                ' filtered on CD_ENTIDADE. Both fill the same target columns, which carry serial
                ' numbers and no quantity.
                If cbMetodoControleNumeroSerie.SelectedIndex = 0 Then
                    CnBanco.Execute("INSERT INTO dbo.TMP_MAPA_PF_VENDAS_ARMAMENTO( CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, NR_CPFCNPJ_SEM_FORMATO, CD_MATERIAL, DS_MATERIAL, CD_MARCA, DS_MARCA, CD_MODELO, DS_MODELO, CD_CALIBRE, DS_CALIBRE, DS_NR_SERIE, CD_USUARIO, " +
                                     "            CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, DT_EMISSAO, CD_CONTROLE_ARMAMENTO, DS_CONTROLE_ARMAMENTO, DS_REGISTRO_CLIENTE, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, NR_DOCUMENTO ) " +
                                     "SELECT                                        CD_CLIENTE , DS_ENTIDADE, NR_CPFCNPJ, NR_CPFCNPJ_SEM_FORMATO, CD_MATERIAL, DS_MATERIAL, CD_MARCA, DS_MARCA, CD_MODELO, DS_MODELO, CD_CALIBRE, DS_CALIBRE, DS_NR_SERIE, " + CStr(Codigo_Usuario) + ", CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, DT_EMISSAO, CD_CONTROLE_ARMAMENTO, DS_CONTROLE_ARMAMENTO, DS_REGISTRO_CLIENTE, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, NR_DOCUMENTO  FROM DBO.SEL_MAPA_PF_VENDAS_ARMAMENTO" +
                                     " WHERE (" + sFiltroProduto + sFiltroGrupo + sFiltroCalibre + sFiltroEntidadeFaturamento + sFiltroData + ")")
                Else
                    ' Here the WHERE is the plain concatenation of the fragments with no outer
                    ' parentheses. It still parses, because the product seed comes first and every
                    ' other fragment begins with AND.
                    CnBanco.Execute("INSERT INTO dbo.TMP_MAPA_PF_VENDAS_ARMAMENTO( CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, NR_CPFCNPJ_SEM_FORMATO, CD_MATERIAL, DS_MATERIAL, CD_MARCA, DS_MARCA, CD_MODELO, DS_MODELO, CD_CALIBRE, DS_CALIBRE, DS_NR_SERIE,       " +
                                    $"CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, DT_EMISSAO, CD_CONTROLE_ARMAMENTO, DS_CONTROLE_ARMAMENTO, DS_REGISTRO_CLIENTE, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, NR_DOCUMENTO ) " +
                                    $"SELECT                                        CD_ENTIDADE, DS_ENTIDADE, NR_CPFCNPJ, NR_CPFCNPJ_SEM_FORMATO, CD_MATERIAL, DS_MATERIAL, CD_MARCA, DS_MARCA, CD_MODELO, DS_MODELO, CD_CALIBRE, DS_CALIBRE, DS_NR_SERIE, {Codigo_Usuario}, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, DT_EMISSAO, CD_CONTROLE_ARMAMENTO, DS_CONTROLE_ARMAMENTO, DS_REGISTRO_CLIENTE, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, NR_DOCUMENTO FROM SEL_MAPA_PF_VENDAS_ARMAMENTO_OUTRAS_NOTAS WHERE {sFiltroProduto}{sFiltroGrupo}{sFiltroEntidade}{sFiltroData}{sFiltroCalibre}")
                End If
            Else

                ' Other reports make the same positional copy, from TMP_REL_MAPA into TMP_MAPA,
                ' with the same filter terms and user test. No sales tables are filled in this
                ' branch.
                CnBanco.Execute("INSERT INTO dbo.TMP_MAPA(CD_MATERIAL, DS_MATERIAL, CD_CALIBRE, CALIBRE, NR_ESTOQUE_INICIAL,NR_QUANTIDADE_COMPRAS,NR_QUANTIDADE_VENDAS, NR_ESTOQUE_ATUAL, NR_SERIE,CD_EMPRESA,CD_FILIAL, CD_USUARIO, CD_TIPO_ARMAMENTO, DS_TIPO_ARMAMENTO, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, CD_CLASSIFICACAO)" +
                                       " SELECT                      CD_MATERIAL, DS_MATERIAL, CD_CALIBRE, CALIBRE, NR_ESTOQUE_INICIAL,NR_QUANTIDADE_COMPRAS,NR_QUANTIDADE_VENDAS, NR_ESTOQUE_ATUAL, NR_SERIE,CD_EMPRESA,CD_FILIAL, CD_USUARIO, CD_TIPO_ARMAMENTO, DS_TIPO_ARMAMENTO, CD_GRUPO_MAPA_ARMAMENTO, DS_GRUPO_MAPA_ARMAMENTO, CD_CLASSIFICACAO" +
                                       " FROM DBO.TMP_REL_MAPA" +
                                       " WHERE (" + sFiltroProduto + sFiltroGrupo + sFiltroCalibre + ") " +
                                       "AND CD_USUARIO =" + CStr(Codigo_Usuario))

                ' Receives the calibre fragment and the raw initial date text. It runs only after
                ' TMP_MAPA has been filled for this user.
                GerarValorInicialMunicaoRetroativo(sFiltroCalibre, txt_DtInicial.Text)
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Vendas."
                Application.DoEvents()

            End If

            ' The layout is matched by its displayed text. "Mapa Saídas" builds one INSERT …
            ' SELECT into TMP_REL_MAPA_SAIDA and runs it once. Its 29 target columns are matched
            ' by position to each SELECT list below, so every SELECT joined by UNION must keep the
            ' same count and order.
            If cmb_Layout.Text = "Mapa Saídas" Then
                Dim _sSQLSaida As New StringBuilder
                With _sSQLSaida
                    .AppendLine("INSERT INTO TMP_REL_MAPA_SAIDA")
                    .AppendLine("(")
                    .AppendLine("	CD_MATERIAL,")
                    .AppendLine("	DS_MATERIAL,")
                    .AppendLine("	CD_TIPO_ARMAMENTO,")
                    .AppendLine("	DS_TIPO_ARMAMENTO,")
                    .AppendLine("	CD_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	DS_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	DT_EMISSAO,")
                    .AppendLine("	NR_DOCUMENTO,")
                    .AppendLine("	CD_ENTIDADE,")
                    .AppendLine("	DS_ENTIDADE,")
                    .AppendLine("	NR_CPFCNPJ,")
                    .AppendLine("	DS_REGISTRO_CLIENTE,")
                    .AppendLine("	DS_CONTATO,")
                    .AppendLine("	DS_FILIAL,")
                    .AppendLine("	DS_ENDERECO,")
                    .AppendLine("	NR_NUMERO,")
                    .AppendLine("	DS_BAIRRO,")
                    .AppendLine("	DS_CIDADE,")
                    .AppendLine("	DS_UF,")
                    .AppendLine("	NR_CEP,")
                    .AppendLine("	DS_EMAIL,")
                    .AppendLine("	NR_CRC_CONTADOR,")
                    .AppendLine("	DS_COMPETENCIA,")
                    .AppendLine("	DS_COMPETENCIA_ANO,")
                    .AppendLine("	CD_USUARIO,")
                    .AppendLine("	CD_EMPRESA,")
                    .AppendLine("	CD_FILIAL,")
                    .AppendLine("	NR_QUANTIDADE,")
                    .AppendLine("	CD_CLASSIFICACAO ")
                    .AppendLine(")")
                    ' Method index 0 reads invoices. Within it, control combo index 1 emits only
                    ' the weapon part (control code 1), index 2 only the ammunition part (control
                    ' code 2), and index 0 emits both joined by UNION. UNION without ALL returns
                    ' rows that are identical in every column only once.
                    If cbMetodoControleNumeroSerie.SelectedIndex = 0 Then
                        If cmbControleArmamento.SelectedIndex = 0 Or cmbControleArmamento.SelectedIndex = 1 Then
                            .AppendLine("SELECT")
                            ' The 29 expressions here line up one-to-one with the target list
                            ' above, ending with quantity and CD_CLASSIFICACAO.
                            .AppendLine("	TBL_MATERIAIS.CD_MATERIAL,")
                            .AppendLine("	TBL_MATERIAIS.DS_MATERIAL,")
                            .AppendLine("	CD_TIPO_ARMAMENTO,")
                            .AppendLine("	TBL_TIPO_ARMAMENTO.DS_DESCRICAO,")
                            .AppendLine("	CD_GRUPO_MAPA_ARMAMENTO,")
                            .AppendLine("	TBL_GRUPO_MAPA_ARMAMENTO.DS_DESCRICAO AS DS_GRUPO_MAPA_ARMAMENTO,")
                            .AppendLine("	DT_EMISSAO,")
                            .AppendLine("	NR_DOCUMENTO,")
                            .AppendLine("	TBL_ENTIDADES.CD_ENTIDADE,")
                            .AppendLine("	TBL_ENTIDADES.DS_ENTIDADE,")
                            .AppendLine("	TBL_ENTIDADES.NR_CPFCNPJ,")
                            .AppendLine("	TBL_REGISTRO_ARMAMENTO.DS_REGISTRO AS DS_REGISTRO_CLIENTE,")
                            .AppendLine("	SEL_ENTIDADES.DS_CONTATO,")
                            .AppendLine("	SEL_ENTIDADES.DS_FILIAL,")
                            .AppendLine("	SEL_ENTIDADES.DS_ENDERECO,")
                            .AppendLine("	SEL_ENTIDADES.NR_NUMERO,")
                            .AppendLine("	SEL_ENTIDADES.DS_BAIRRO,")
                            .AppendLine("	SEL_ENTIDADES.DS_CIDADE,")
                            .AppendLine("	SEL_ENTIDADES.DS_UF,")
                            .AppendLine("	SEL_ENTIDADES.NR_CEP,")
                            .AppendLine("	SEL_ENTIDADES.DS_EMAIL,")
                            .AppendLine("	SEL_ENTIDADES.NR_CRC_CONTADOR,")
                            ' Competence month and year, then user, company and branch, are
                            ' embedded as constants. CD_EMPRESA and CD_FILIAL receive the
                            ' session's Codigo_Empresa and Codigo_Filial, not the company on the
                            ' note.
                            .AppendLine($"	'{sMes}',")
                            .AppendLine($"	'{sAno}',")
                            .AppendLine($"	{Codigo_Usuario},")
                            .AppendLine($"	{Codigo_Empresa},")
                            .AppendLine($"	{Codigo_Filial},")
                            .AppendLine("	TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE ,")
                            .AppendLine("   TBL_TIPO_ARMAMENTO.CD_CLASSIFICACAO ")
                            .AppendLine(" FROM")
                            .AppendLine("	TBL_NOTAS_FATURAMENTO")
                            ' Inner joins drop an invoice line whose customer or item record is
                            ' missing. TBL_NOTAS_FATURAMENTO_ITENS is read WITH (NOLOCK), so
                            ' uncommitted rows can be seen.
                            .AppendLine("	JOIN TBL_ENTIDADES ON TBL_NOTAS_FATURAMENTO.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE")
                            .AppendLine("	JOIN TBL_NOTAS_FATURAMENTO_ITENS  WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO		")
                            .AppendLine("	JOIN dbo.TBL_MATERIAIS  WITH (NOLOCK) ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
                            ' The registry is matched on customer and material. With no match,
                            ' DS_REGISTRO_CLIENTE is NULL and the row stays.
                            .AppendLine("	LEFT JOIN  TBL_REGISTRO_ARMAMENTO WITH (NOLOCK) ON TBL_REGISTRO_ARMAMENTO.CD_CLIENTE =  TBL_ENTIDADES.CD_ENTIDADE AND TBL_REGISTRO_ARMAMENTO.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL ")
                            If cmbControleArmamento.SelectedIndex <> 2 Then
                                ' Requires a serial-number record with the same CD_LANCAMENTO as
                                ' the invoice item. Invoices without one drop out of the weapon
                                ' part.
                                .AppendLine("	JOIN TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE  WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO		")
                            End If
                            ' Inner joins to TBL_ARMAMENTO, calibre, model, map group and type
                            ' mean a material lacking any of these records is left out. The brand
                            ' is a left join and may be missing.
                            .AppendLine("	JOIN TBL_ARMAMENTO WITH (NOLOCK) ON dbo.TBL_ARMAMENTO.CD_PRODUTO = TBL_MATERIAIS.CD_MATERIAL")
                            .AppendLine("	JOIN TBL_CALIBRES_ARMAMENTOS  WITH (NOLOCK) ON TBL_ARMAMENTO.CD_CALIBRE = TBL_CALIBRES_ARMAMENTOS.CD_CODIGO")
                            .AppendLine("	JOIN TBL_MATERIAIS_MODELO  WITH (NOLOCK) ON TBL_ARMAMENTO.CD_MODELO = TBL_MATERIAIS_MODELO.CD_MODELO")
                            .AppendLine("	JOIN TBL_GRUPO_MAPA_ARMAMENTO WITH (NOLOCK) ON TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO = TBL_GRUPO_MAPA_ARMAMENTO.CD_CODIGO")
                            .AppendLine("	JOIN TBL_TIPO_ARMAMENTO WITH (NOLOCK) ON TBL_ARMAMENTO.CD_TIPO_ARMAMENTO = TBL_TIPO_ARMAMENTO.CD_CODIGO")
                            .AppendLine("	LEFT JOIN TBL_MATERIAIS_MARCA  WITH (NOLOCK) ON TBL_MATERIAIS_MARCA.CD_MARCA = TBL_MATERIAIS.CD_MARCA  ")
                            ' Company header fields such as contact, address and CRC come from the
                            ' entity linked to the note's company through SEL_EMPRESAS_FILIAIS,
                            ' not from the customer.
                            .AppendLine("	JOIN SEL_EMPRESAS_FILIAIS ON TBL_NOTAS_FATURAMENTO.CD_EMPRESA = SEL_EMPRESAS_FILIAIS.CD_EMPRESA")
                            .AppendLine("	JOIN SEL_ENTIDADES On SEL_EMPRESAS_FILIAIS.CD_ENTIDADE = SEL_ENTIDADES.CD_ENTIDADE")
                            .AppendLine("WHERE")
                            ' The fragment starts with the seed "(TBL_MATERIAIS.CD_MATERIAL > 0)",
                            ' so the WHERE is valid and the following AND lines attach to it. Its
                            ' company and branch terms carry the TBL_NOTAS_FATURAMENTO prefix
                            ' because method index is 0 here.
                            .AppendLine($"	{sFiltroDataFaturamento}")
                            .AppendLine("	AND TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO = 1")
                            If cmbControleArmamento.SelectedIndex <> 2 Then
                                ' Together with the serial join, this keeps only invoice lines
                                ' whose joined serial number is present.
                                .AppendLine("	AND TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE.DS_NR_SERIE IS NOT NULL")
                            End If
                            ' Only invoices whose CD_STATUS equals 2 are counted. Every outgoing
                            ' and incoming query below requires the same status value.
                            .AppendLine("	AND TBL_NOTAS_FATURAMENTO.CD_STATUS = 2")
                        End If
                        If cmbControleArmamento.SelectedIndex = 0 Then
                            ' UNION is written only when both parts are emitted, so index 1 or 2
                            ' produces a single SELECT.
                            .AppendLine("	UNION ")
                        End If
                        If cmbControleArmamento.SelectedIndex = 0 Or cmbControleArmamento.SelectedIndex = 2 Then

                            ' Uses the same column order as the weapon part but has no serial
                            ' join. Ammunition lines are taken by NR_QUANTIDADE without needing
                            ' serial numbers.
                            .AppendLine("SELECT")
                            .AppendLine("	TBL_MATERIAIS.CD_MATERIAL,")
                            .AppendLine("	TBL_MATERIAIS.DS_MATERIAL,")
                            .AppendLine("	CD_TIPO_ARMAMENTO,")
                            .AppendLine("	TBL_TIPO_ARMAMENTO.DS_DESCRICAO,")
                            .AppendLine("	CD_GRUPO_MAPA_ARMAMENTO,")
                            .AppendLine("	TBL_GRUPO_MAPA_ARMAMENTO.DS_DESCRICAO AS DS_GRUPO_MAPA_ARMAMENTO,")
                            .AppendLine("	DT_EMISSAO,")
                            .AppendLine("	NR_DOCUMENTO,")
                            .AppendLine("	TBL_ENTIDADES.CD_ENTIDADE,")
                            .AppendLine("	TBL_ENTIDADES.DS_ENTIDADE,")
                            .AppendLine("	TBL_ENTIDADES.NR_CPFCNPJ,")
                            .AppendLine("	TBL_REGISTRO_ARMAMENTO.DS_REGISTRO AS DS_REGISTRO_CLIENTE,")
                            .AppendLine("	SEL_ENTIDADES.DS_CONTATO,")
                            .AppendLine("	SEL_ENTIDADES.DS_FILIAL,")
                            .AppendLine("	SEL_ENTIDADES.DS_ENDERECO,")
                            .AppendLine("	SEL_ENTIDADES.NR_NUMERO,")
                            .AppendLine("	SEL_ENTIDADES.DS_BAIRRO,")
                            .AppendLine("	SEL_ENTIDADES.DS_CIDADE,")
                            .AppendLine("	SEL_ENTIDADES.DS_UF,")
                            .AppendLine("	SEL_ENTIDADES.NR_CEP,")
                            .AppendLine("	SEL_ENTIDADES.DS_EMAIL,")
                            .AppendLine("	SEL_ENTIDADES.NR_CRC_CONTADOR,")
                            .AppendLine($"	'{sMes}',")
                            .AppendLine($"	'{sAno}',")
                            .AppendLine($"	{Codigo_Usuario},")
                            .AppendLine($"	{Codigo_Empresa},")
                            .AppendLine($"	{Codigo_Filial},")
                            .AppendLine("	TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE ,")
                            .AppendLine("   TBL_TIPO_ARMAMENTO.CD_CLASSIFICACAO ")
                            .AppendLine(" FROM")
                            .AppendLine("	TBL_NOTAS_FATURAMENTO")
                            .AppendLine("	JOIN TBL_ENTIDADES ON TBL_NOTAS_FATURAMENTO.CD_CLIENTE = TBL_ENTIDADES.CD_ENTIDADE")
                            .AppendLine("	JOIN TBL_NOTAS_FATURAMENTO_ITENS  WITH (NOLOCK) ON TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO		")
                            .AppendLine("	JOIN dbo.TBL_MATERIAIS  WITH (NOLOCK) ON TBL_MATERIAIS.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
                            ' The ammunition registry is found through the item's
                            ' CD_REGISTRO_ARMAMENTO. That value is matched against either the
                            ' registry's CD_MATERIAL or its CD_CODIGO, instead of the material
                            ' code used in the weapon part.
                            .AppendLine("   LEFT JOIN  TBL_REGISTRO_ARMAMENTO WITH (NOLOCK) ON TBL_REGISTRO_ARMAMENTO.CD_CLIENTE =  TBL_ENTIDADES.CD_ENTIDADE  AND (TBL_REGISTRO_ARMAMENTO.CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_REGISTRO_ARMAMENTO OR TBL_REGISTRO_ARMAMENTO.CD_CODIGO = TBL_NOTAS_FATURAMENTO_ITENS.CD_REGISTRO_ARMAMENTO)")
                            .AppendLine("	JOIN TBL_ARMAMENTO WITH (NOLOCK) ON dbo.TBL_ARMAMENTO.CD_PRODUTO = TBL_MATERIAIS.CD_MATERIAL")
                            .AppendLine("	JOIN TBL_CALIBRES_ARMAMENTOS  WITH (NOLOCK) ON TBL_ARMAMENTO.CD_CALIBRE = TBL_CALIBRES_ARMAMENTOS.CD_CODIGO")
                            .AppendLine("	JOIN TBL_MATERIAIS_MODELO  WITH (NOLOCK) ON TBL_ARMAMENTO.CD_MODELO = TBL_MATERIAIS_MODELO.CD_MODELO")
                            .AppendLine("	JOIN TBL_GRUPO_MAPA_ARMAMENTO WITH (NOLOCK) ON TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO = TBL_GRUPO_MAPA_ARMAMENTO.CD_CODIGO")
                            .AppendLine("	JOIN TBL_TIPO_ARMAMENTO WITH (NOLOCK) ON TBL_ARMAMENTO.CD_TIPO_ARMAMENTO = TBL_TIPO_ARMAMENTO.CD_CODIGO")
                            .AppendLine("	LEFT JOIN TBL_MATERIAIS_MARCA  WITH (NOLOCK) ON TBL_MATERIAIS_MARCA.CD_MARCA = TBL_MATERIAIS.CD_MARCA  ")
                            .AppendLine("	JOIN SEL_EMPRESAS_FILIAIS ON TBL_NOTAS_FATURAMENTO.CD_EMPRESA = SEL_EMPRESAS_FILIAIS.CD_EMPRESA")
                            .AppendLine("	JOIN SEL_ENTIDADES On SEL_EMPRESAS_FILIAIS.CD_ENTIDADE = SEL_ENTIDADES.CD_ENTIDADE")
                            .AppendLine("WHERE")
                            .AppendLine($"	{sFiltroDataFaturamento}")
                            ' Restricts this part to control code 2, mirroring the weapon part's
                            ' control code 1.
                            .AppendLine("	AND TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO = 2")
                            .AppendLine("	AND TBL_NOTAS_FATURAMENTO.CD_STATUS = 2")
                        End If
                    Else
                        ' Any other method index reads emitted notes, and the control combo is not
                        ' consulted. Only weapons (control code 1) with a non-null serial are
                        ' selected, and only document types whose CD_OPERACAO is 2.
                        .AppendLine("SELECT")
                        .AppendLine("	TBL_MATERIAIS.CD_MATERIAL,")
                        .AppendLine("	TBL_MATERIAIS.DS_MATERIAL,")
                        .AppendLine("	TBL_ARMAMENTO.CD_TIPO_ARMAMENTO,")
                        .AppendLine("	TBL_TIPO_ARMAMENTO.DS_DESCRICAO,")
                        .AppendLine("	TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO,")
                        .AppendLine("	TBL_GRUPO_MAPA_ARMAMENTO.DS_DESCRICAO AS DS_GRUPO_MAPA_ARMAMENTO,")
                        .AppendLine("	TBL_NOTAS_EMITIDAS.DT_EMISSAO,")
                        .AppendLine("	TBL_NOTAS_EMITIDAS.NR_DOCUMENTO,")
                        .AppendLine("	TBL_ENTIDADES.CD_ENTIDADE,")
                        .AppendLine("	TBL_ENTIDADES.DS_ENTIDADE,")
                        .AppendLine("	TBL_ENTIDADES.NR_CPFCNPJ,")
                        .AppendLine("	TBL_REGISTRO_ARMAMENTO.DS_REGISTRO AS DS_REGISTRO_CLIENTE,")
                        .AppendLine("	SEL_ENTIDADES.DS_CONTATO,")
                        .AppendLine("	SEL_ENTIDADES.DS_FILIAL,")
                        .AppendLine("	SEL_ENTIDADES.DS_ENDERECO,")
                        .AppendLine("	SEL_ENTIDADES.NR_NUMERO,")
                        .AppendLine("	SEL_ENTIDADES.DS_BAIRRO,")
                        .AppendLine("	SEL_ENTIDADES.DS_CIDADE,")
                        .AppendLine("	SEL_ENTIDADES.DS_UF,")
                        .AppendLine("	SEL_ENTIDADES.NR_CEP,")
                        .AppendLine("	SEL_ENTIDADES.DS_EMAIL,")
                        .AppendLine("	SEL_ENTIDADES.NR_CRC_CONTADOR,")
                        .AppendLine($"	'{sMes}',")
                        .AppendLine($"	'{sAno}',")
                        .AppendLine($"	{Codigo_Usuario},")
                        .AppendLine($"	{Codigo_Empresa},")
                        .AppendLine($"	{Codigo_Filial},")
                        .AppendLine("	TBL_NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE,")
                        .AppendLine("   TBL_TIPO_ARMAMENTO.CD_CLASSIFICACAO ")
                        .AppendLine("FROM")
                        .AppendLine("	TBL_NOTAS_EMITIDAS")
                        .AppendLine("	INNER JOIN TBL_ENTIDADES ON TBL_NOTAS_EMITIDAS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE")
                        .AppendLine("	INNER JOIN TBL_NOTAS_EMITIDAS_ITENS WITH (NOLOCK) ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA")
                        ' Serial rows are joined by CD_NOTA, so a note must have at least one
                        ' serial record to appear.
                        .AppendLine("	INNER JOIN TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE WITH (NOLOCK)  ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE.CD_NOTA")
                        .AppendLine("	INNER JOIN TBL_MATERIAIS WITH (NOLOCK) ON TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
                        ' The document type supplies CD_OPERACAO, which the WHERE restricts to 2
                        ' for this outgoing query.
                        .AppendLine("	INNER JOIN TBL_TIPO_DOCUMENTOS WITH (NOLOCK) ON TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO = TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO")
                        .AppendLine("	LEFT JOIN  TBL_REGISTRO_ARMAMENTO WITH (NOLOCK) ON TBL_REGISTRO_ARMAMENTO.CD_CLIENTE =  TBL_ENTIDADES.CD_ENTIDADE AND TBL_REGISTRO_ARMAMENTO.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL")
                        .AppendLine("	JOIN TBL_ARMAMENTO WITH (NOLOCK) ON TBL_ARMAMENTO.CD_PRODUTO = TBL_MATERIAIS.CD_MATERIAL		")
                        .AppendLine("	JOIN TBL_CALIBRES_ARMAMENTOS  WITH (NOLOCK) ON TBL_ARMAMENTO.CD_CALIBRE = TBL_CALIBRES_ARMAMENTOS.CD_CODIGO")
                        .AppendLine("	JOIN TBL_MATERIAIS_MODELO  WITH (NOLOCK) ON TBL_ARMAMENTO.CD_MODELO = TBL_MATERIAIS_MODELO.CD_MODELO")
                        .AppendLine("	JOIN TBL_GRUPO_MAPA_ARMAMENTO WITH (NOLOCK) ON TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO = TBL_GRUPO_MAPA_ARMAMENTO.CD_CODIGO")
                        .AppendLine("	JOIN TBL_TIPO_ARMAMENTO WITH (NOLOCK) ON TBL_ARMAMENTO.CD_TIPO_ARMAMENTO = TBL_TIPO_ARMAMENTO.CD_CODIGO")
                        .AppendLine("	JOIN SEL_EMPRESAS_FILIAIS ON TBL_NOTAS_EMITIDAS.CD_EMPRESA = SEL_EMPRESAS_FILIAIS.CD_EMPRESA")
                        .AppendLine("	JOIN SEL_ENTIDADES On SEL_EMPRESAS_FILIAIS.CD_ENTIDADE = SEL_ENTIDADES.CD_ENTIDADE")
                        .AppendLine("WHERE")
                        ' Here sFiltroDataFaturamento carries TBL_NOTAS_EMITIDAS prefixes for
                        ' company and branch, matching this FROM. TabelaControleSerie was chosen
                        ' from the same method index.
                        .AppendLine($"	{sFiltroDataFaturamento}  ")
                        .AppendLine("	AND TBL_MATERIAIS.CD_CONTROLE_ARMAMENTO = 1")
                        .AppendLine("	AND TBL_NOTAS_EMITIDAS_ITENS_NUMEROS_SERIE.DS_NR_SERIE IS NOT NULL")
                        .AppendLine("	AND TBL_NOTAS_EMITIDAS.CD_STATUS = 2")
                        .AppendLine("   AND TBL_TIPO_DOCUMENTOS.CD_OPERACAO IN (2)")

                    End If
                End With
                ' Runs the assembled statement once. The tabs and line breaks added by AppendLine
                ' are only whitespace to SQL.
                CnBanco.Execute(_sSQLSaida.ToString)
            End If
            ' "Mapa Entradas" runs three separate inserts into TMP_REL_MAPA_ENTRADA, all tagged
            ' with this user. They load purchase invoice items, then rows from
            ' SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS, then emitted notes whose document type
            ' has operation 1 and return type 0.
            If cmb_Layout.Text = "Mapa Entradas" Then
                Dim _sSQLEntrada As New StringBuilder

                With _sSQLEntrada
                    ' The 27 target columns are matched by position to each SELECT that follows.
                    ' Unlike the outgoing table, no CD_CLASSIFICACAO is filled.
                    .AppendLine(" INSERT INTO TMP_REL_MAPA_ENTRADA (CD_MATERIAL, ")
                    .AppendLine(" DS_MATERIAL, ")
                    .AppendLine(" DT_ENTRADA, ")
                    .AppendLine(" NR_DOCUMENTO, ")
                    .AppendLine(" CD_TIPO_ARMAMENTO, ")
                    .AppendLine(" DS_TIPO_ARMAMENTO, ")
                    .AppendLine(" CD_GRUPO_MAPA_ARMAMENTO, ")
                    .AppendLine(" DS_GRUPO_MAPA_ARMAMENTO, ")
                    .AppendLine(" TBL_ENTIDADES.CD_ENTIDADE, ")
                    .AppendLine(" TBL_ENTIDADES.DS_ENTIDADE, ")
                    .AppendLine(" TBL_ENTIDADES.NR_CPFCNPJ, ")
                    .AppendLine(" DS_CONTATO, ")
                    .AppendLine(" DS_FILIAL, ")
                    .AppendLine(" DS_ENDERECO, ")
                    .AppendLine(" NR_NUMERO, ")
                    .AppendLine(" DS_BAIRRO, ")
                    .AppendLine(" DS_CIDADE, ")
                    .AppendLine(" DS_UF, ")
                    .AppendLine(" NR_CEP, ")
                    .AppendLine(" DS_EMAIL, ")
                    .AppendLine(" NR_CRC_CONTADOR, ")
                    .AppendLine(" DS_COMPETENCIA, ")
                    .AppendLine(" DS_COMPETENCIA_ANO, ")
                    .AppendLine(" CD_USUARIO, ")
                    .AppendLine(" CD_EMPRESA, ")
                    .AppendLine(" CD_FILIAL, ")
                    .AppendLine(" NR_QUANTIDADE) ")

                    ' The purchase date fills DT_ENTRADA, and the supplier code CD_FORNECEDOR
                    ' fills the entity column.
                    .AppendLine(" SELECT TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL, ")
                    .AppendLine(" TBL_MATERIAIS.DS_MATERIAL, ")
                    .AppendLine(" DT_ENTRADA, ")
                    .AppendLine(" NR_DOCUMENTO, ")
                    .AppendLine(" CD_TIPO_ARMAMENTO,  ")
                    .AppendLine(" TBL_TIPO_ARMAMENTO.DS_DESCRICAO, ")
                    .AppendLine(" CD_GRUPO_MAPA_ARMAMENTO,  ")
                    .AppendLine(" TBL_GRUPO_MAPA_ARMAMENTO.DS_DESCRICAO as DS_GRUPO_MAPA_ARMAMENTO, ")
                    .AppendLine(" TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FORNECEDOR , ")
                    .AppendLine(" TBL_ENTIDADES.DS_ENTIDADE, ")
                    .AppendLine(" TBL_ENTIDADES.NR_CPFCNPJ, ")
                    .AppendLine(" SEL_ENTIDADES.DS_CONTATO, ")
                    .AppendLine(" SEL_ENTIDADES.DS_FILIAL, ")
                    .AppendLine(" SEL_ENTIDADES.DS_ENDERECO, ")
                    .AppendLine(" SEL_ENTIDADES.NR_NUMERO, ")
                    .AppendLine(" SEL_ENTIDADES.DS_BAIRRO, ")
                    .AppendLine(" SEL_ENTIDADES.DS_CIDADE, ")
                    .AppendLine(" SEL_ENTIDADES.DS_UF, ")
                    .AppendLine(" SEL_ENTIDADES.NR_CEP, ")
                    .AppendLine(" SEL_ENTIDADES.DS_EMAIL, ")
                    .AppendLine(" SEL_ENTIDADES.NR_CRC_CONTADOR , ")
                    .AppendLine(" '" + sMes + "' , ")
                    .AppendLine(" '" + sAno + "' , ")
                    .AppendLine(" " + CStr(Codigo_Usuario) + " , ")
                    .AppendLine(" " + CStr(Codigo_Empresa) + " , ")
                    ' No trailing comma here; the next line opens with the comma before the
                    ' quantity.
                    .AppendLine(" " + CStr(Codigo_Filial))
                    .AppendLine("	,   TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.NR_QUANTIDADE  ")
                    .AppendLine(" FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ")
                    .AppendLine(" JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA ON TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA ")
                    .AppendLine(" JOIN TBL_MATERIAIS ON TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL ")
                    ' Inner joins to TBL_ARMAMENTO, the supplier entity and the company keep only
                    ' purchases of materials that have an armament record. Calibre, group and type
                    ' are left joins, so missing ones give NULL descriptions instead of dropping
                    ' the row.
                    .AppendLine(" JOIN TBL_ARMAMENTO ON TBL_ARMAMENTO.CD_PRODUTO = TBL_MATERIAIS.CD_MATERIAL ")
                    .AppendLine(" JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FORNECEDOR ")
                    .AppendLine(" LEFT JOIN TBL_CALIBRES_ARMAMENTOS ON TBL_ARMAMENTO.CD_CALIBRE = TBL_CALIBRES_ARMAMENTOS.CD_CODIGO ")
                    .AppendLine(" LEFT JOIN TBL_GRUPO_MAPA_ARMAMENTO ON TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO = TBL_GRUPO_MAPA_ARMAMENTO.CD_CODIGO ")
                    .AppendLine(" LEFT JOIN TBL_TIPO_ARMAMENTO ON TBL_ARMAMENTO.CD_TIPO_ARMAMENTO = TBL_TIPO_ARMAMENTO.CD_CODIGO ")
                    .AppendLine(" JOIN SEL_EMPRESAS_FILIAIS ON TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA = SEL_EMPRESAS_FILIAIS.CD_EMPRESA ")
                    .AppendLine(" JOIN SEL_ENTIDADES ON SEL_EMPRESAS_FILIAIS.CD_ENTIDADE = SEL_ENTIDADES.CD_ENTIDADE ")
                    ' The first WHERE term repeats the join condition and is always true for
                    ' joined rows. It gives the clause a start so every following line can begin
                    ' with AND.
                    .AppendLine(" WHERE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL ")
                    .AppendLine(" AND TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_STATUS = 2 ")
                    ' sFiltroDataEntrada has its own seed, so the text after AND is valid. It
                    ' carries the purchase-table company and branch terms, the product and group
                    ' terms, and the DT_ENTRADA range.
                    .AppendLine(" AND " + sFiltroDataEntrada)

                End With
                CnBanco.Execute(_sSQLEntrada.ToString)

                ' Each statement uses a fresh builder and is executed before the next is built.
                _sSQLEntrada = New StringBuilder
                With _sSQLEntrada
                    .AppendLine("INSERT INTO TMP_REL_MAPA_ENTRADA ")
                    .AppendLine("(")
                    .AppendLine("	CD_MATERIAL,")
                    .AppendLine("	 DS_MATERIAL,")
                    .AppendLine("	 DT_ENTRADA,")
                    .AppendLine("	 NR_DOCUMENTO,")
                    .AppendLine("	 CD_TIPO_ARMAMENTO,")
                    .AppendLine("	 DS_TIPO_ARMAMENTO,")
                    .AppendLine("	 CD_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	 DS_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	 TBL_ENTIDADES.CD_ENTIDADE,")
                    .AppendLine("	 TBL_ENTIDADES.DS_ENTIDADE,")
                    .AppendLine("	 TBL_ENTIDADES.NR_CPFCNPJ,")
                    .AppendLine("	 DS_CONTATO,")
                    .AppendLine("	 DS_FILIAL,")
                    .AppendLine("	 DS_ENDERECO,")
                    .AppendLine("	 NR_NUMERO,")
                    .AppendLine("	 DS_BAIRRO,")
                    .AppendLine("	 DS_CIDADE,")
                    .AppendLine("	 DS_UF,")
                    .AppendLine("	 NR_CEP,")
                    .AppendLine("	 DS_EMAIL,")
                    .AppendLine("	 NR_CRC_CONTADOR,")
                    .AppendLine("	 DS_COMPETENCIA,")
                    .AppendLine("	 DS_COMPETENCIA_ANO,")
                    .AppendLine("	 CD_USUARIO,")
                    .AppendLine("	 CD_EMPRESA,")
                    .AppendLine("	 CD_FILIAL,")
                    .AppendLine("	 NR_QUANTIDADE")
                    .AppendLine(")")
                    .AppendLine("SELECT")
                    ' The view supplies material, emission date, document, entity and quantity.
                    ' Its DT_EMISSAO is stored in DT_ENTRADA.
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_MATERIAL,")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.DS_MATERIAL,")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.DT_EMISSAO,")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.NR_DOCUMENTO,")
                    .AppendLine("	TBL_ARMAMENTO.CD_TIPO_ARMAMENTO,")
                    .AppendLine("	TBL_TIPO_ARMAMENTO.DS_DESCRICAO,")
                    .AppendLine("	TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	TBL_GRUPO_MAPA_ARMAMENTO.DS_DESCRICAO as DS_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_ENTIDADE,")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.DS_ENTIDADE,")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.NR_CPFCNPJ,")
                    .AppendLine("	SEL_ENTIDADES.DS_CONTATO,")
                    .AppendLine("	SEL_ENTIDADES.DS_FILIAL,")
                    .AppendLine("	SEL_ENTIDADES.DS_ENDERECO,")
                    .AppendLine("	SEL_ENTIDADES.NR_NUMERO,")
                    .AppendLine("	SEL_ENTIDADES.DS_BAIRRO,")
                    .AppendLine("	SEL_ENTIDADES.DS_CIDADE,")
                    .AppendLine("	SEL_ENTIDADES.DS_UF,")
                    .AppendLine("	SEL_ENTIDADES.NR_CEP,")
                    .AppendLine("	SEL_ENTIDADES.DS_EMAIL,")
                    .AppendLine("	SEL_ENTIDADES.NR_CRC_CONTADOR,")
                    .AppendLine($"	'{sMes}',")
                    .AppendLine($"	'{sAno}',")
                    .AppendLine($"	{Codigo_Usuario},")
                    .AppendLine($"	{Codigo_Empresa},")
                    .AppendLine($"	{Codigo_Filial},")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.NR_QUANTIDADE")
                    .AppendLine("FROM")
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS")
                    ' The inner join on TBL_ARMAMENTO limits rows to materials with an armament
                    ' record. Type and group are left joins, so those descriptions may be NULL.
                    .AppendLine("	INNER JOIN TBL_ARMAMENTO ON TBL_ARMAMENTO.CD_PRODUTO = SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_MATERIAL")
                    .AppendLine("	LEFT JOIN TBL_TIPO_ARMAMENTO ON TBL_ARMAMENTO.CD_TIPO_ARMAMENTO = TBL_TIPO_ARMAMENTO.CD_CODIGO")
                    .AppendLine("	LEFT JOIN TBL_GRUPO_MAPA_ARMAMENTO ON TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO = TBL_GRUPO_MAPA_ARMAMENTO.CD_CODIGO")
                    .AppendLine("	INNER JOIN SEL_EMPRESAS_FILIAIS ON SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_EMPRESA = SEL_EMPRESAS_FILIAIS.CD_EMPRESA")
                    .AppendLine("	INNER JOIN SEL_ENTIDADES ON SEL_EMPRESAS_FILIAIS.CD_ENTIDADE = SEL_ENTIDADES.CD_ENTIDADE")
                    .AppendLine("WHERE")
                    ' Only view rows with status 2 are taken, matching the other entry queries.
                    .AppendLine("	SEL_CONSULTA_ESTOQUE_SERIES_NOTAS_EMITIDAS.CD_STATUS = 2 ")
                    ' Empresa, filial and entity terms in this string are qualified with the view
                    ' name. Material, group and date terms are unqualified and rely on the view
                    ' being the only source of those columns.
                    .AppendLine($"    AND {sFiltroDataEmitidas}")
                    .ToString()
                End With
                CnBanco.Execute(_sSQLEntrada.ToString)

                _sSQLEntrada = New StringBuilder
                With _sSQLEntrada
                    .AppendLine("INSERT INTO TMP_REL_MAPA_ENTRADA ")
                    .AppendLine("(")
                    .AppendLine("	CD_MATERIAL,")
                    .AppendLine("	 DS_MATERIAL,")
                    .AppendLine("	 DT_ENTRADA,")
                    .AppendLine("	 NR_DOCUMENTO,")
                    .AppendLine("	 CD_TIPO_ARMAMENTO,")
                    .AppendLine("	 DS_TIPO_ARMAMENTO,")
                    .AppendLine("	 CD_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	 DS_GRUPO_MAPA_ARMAMENTO,")
                    .AppendLine("	 TBL_ENTIDADES.CD_ENTIDADE,")
                    .AppendLine("	 TBL_ENTIDADES.DS_ENTIDADE,")
                    .AppendLine("	 TBL_ENTIDADES.NR_CPFCNPJ,")
                    .AppendLine("	 DS_CONTATO,")
                    .AppendLine("	 DS_FILIAL,")
                    .AppendLine("	 DS_ENDERECO,")
                    .AppendLine("	 NR_NUMERO,")
                    .AppendLine("	 DS_BAIRRO,")
                    .AppendLine("	 DS_CIDADE,")
                    .AppendLine("	 DS_UF,")
                    .AppendLine("	 NR_CEP,")
                    .AppendLine("	 DS_EMAIL,")
                    .AppendLine("	 NR_CRC_CONTADOR,")
                    .AppendLine("	 DS_COMPETENCIA,")
                    .AppendLine("	 DS_COMPETENCIA_ANO,")
                    .AppendLine("	 CD_USUARIO,")
                    .AppendLine("	 CD_EMPRESA,")
                    .AppendLine("	 CD_FILIAL,")
                    .AppendLine("	 NR_QUANTIDADE")
                    .AppendLine(")")
                    ' Third source: emitted-note items. The note's emission date is stored as
                    ' DT_ENTRADA and the note's entity as the entity.
                    .AppendLine("SELECT TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL, ")
                    .AppendLine("TBL_MATERIAIS.DS_MATERIAL, ")
                    .AppendLine("DT_EMISSAO, ")
                    .AppendLine("NR_DOCUMENTO, ")
                    .AppendLine("CD_TIPO_ARMAMENTO,   ")
                    .AppendLine("TBL_TIPO_ARMAMENTO.DS_DESCRICAO,  ")
                    .AppendLine("CD_GRUPO_MAPA_ARMAMENTO,   ")
                    .AppendLine("TBL_GRUPO_MAPA_ARMAMENTO.DS_DESCRICAO as DS_GRUPO_MAPA_ARMAMENTO,  ")
                    .AppendLine("TBL_NOTAS_EMITIDAS.CD_ENTIDADE ,  ")
                    .AppendLine("TBL_ENTIDADES.DS_ENTIDADE,  ")
                    .AppendLine("TBL_ENTIDADES.NR_CPFCNPJ,  ")
                    .AppendLine("SEL_ENTIDADES.DS_CONTATO,  ")
                    .AppendLine("SEL_ENTIDADES.DS_FILIAL,  ")
                    .AppendLine("SEL_ENTIDADES.DS_ENDERECO,  ")
                    .AppendLine("SEL_ENTIDADES.NR_NUMERO,  ")
                    .AppendLine("SEL_ENTIDADES.DS_BAIRRO,  ")
                    .AppendLine("SEL_ENTIDADES.DS_CIDADE,  ")
                    .AppendLine("SEL_ENTIDADES.DS_UF,  ")
                    .AppendLine("SEL_ENTIDADES.NR_CEP,  ")
                    .AppendLine("SEL_ENTIDADES.DS_EMAIL,  ")
                    .AppendLine("SEL_ENTIDADES.NR_CRC_CONTADOR ,  ")
                    .AppendLine($"  '{sMes}',")
                    .AppendLine($"	'{sAno}',")
                    .AppendLine($"	{Codigo_Usuario},")
                    .AppendLine($"	{Codigo_Empresa},")
                    .AppendLine($"	{Codigo_Filial},")
                    .AppendLine("	 TBL_NOTAS_EMITIDAS_ITENS.NR_QUANTIDADE ")
                    .AppendLine("	 FROM TBL_NOTAS_EMITIDAS_ITENS ")
                    .AppendLine("	JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_NOTA = TBL_NOTAS_EMITIDAS_ITENS.CD_NOTA ")
                    .AppendLine("	JOIN TBL_MATERIAIS ON TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL ")
                    .AppendLine("	JOIN TBL_ARMAMENTO ON TBL_ARMAMENTO.CD_PRODUTO = TBL_MATERIAIS.CD_MATERIAL ")
                    .AppendLine("	JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = TBL_NOTAS_EMITIDAS.CD_ENTIDADE ")
                    .AppendLine("	LEFT JOIN TBL_CALIBRES_ARMAMENTOS ON TBL_ARMAMENTO.CD_CALIBRE = TBL_CALIBRES_ARMAMENTOS.CD_CODIGO ")
                    .AppendLine("	LEFT JOIN TBL_GRUPO_MAPA_ARMAMENTO ON TBL_ARMAMENTO.CD_GRUPO_MAPA_ARMAMENTO = TBL_GRUPO_MAPA_ARMAMENTO.CD_CODIGO ")
                    .AppendLine("	LEFT JOIN TBL_TIPO_ARMAMENTO ON TBL_ARMAMENTO.CD_TIPO_ARMAMENTO = TBL_TIPO_ARMAMENTO.CD_CODIGO ")
                    .AppendLine("	JOIN SEL_EMPRESAS_FILIAIS ON TBL_NOTAS_EMITIDAS.CD_EMPRESA = SEL_EMPRESAS_FILIAIS.CD_EMPRESA ")
                    .AppendLine("	JOIN SEL_ENTIDADES ON SEL_EMPRESAS_FILIAIS.CD_ENTIDADE = SEL_ENTIDADES.CD_ENTIDADE ")
                    ' This is a left join, but the WHERE tests on CD_OPERACAO and
                    ' CD_TIPO_DEVOLUCAO reject rows with no document type. Only notes with a
                    ' matching type remain.
                    .AppendLine("	LEFT JOIN TBL_TIPO_DOCUMENTOS ON TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO = TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO ")
                    .AppendLine("	WHERE TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL = TBL_MATERIAIS.CD_MATERIAL ")
                    .AppendLine("	AND TBL_NOTAS_EMITIDAS.CD_STATUS = 2 ")
                    ' Operation 1 with return type 0 is what makes these notes count as entries
                    ' here. The outgoing emitted-note query uses operation 2.
                    .AppendLine("	AND TBL_TIPO_DOCUMENTOS.CD_OPERACAO = 1")
                    .AppendLine("	AND TBL_TIPO_DOCUMENTOS.CD_TIPO_DEVOLUCAO = 0")
                    ' sFiltroEmpresaFilial starts with "(TBL_NOTAS_EMITIDAS_ITENS.CD_MATERIAL >
                    ' 0)". It carries TBL_NOTAS_EMITIDAS-prefixed company, branch and entity
                    ' terms, plus unqualified group, control and DT_EMISSAO terms.
                    .AppendLine($"    AND {sFiltroEmpresaFilial}")
                    .ToString()
                End With
                CnBanco.Execute(_sSQLEntrada.ToString)
            End If
            sFiltro = String.Empty

            ' Ends the loading state once every insert for the chosen report and layout has run.
            Call Loading_Fim(False)

            ' Relatorio is reached only after all of this user's temporary tables are filled. It
            ' receives an empty string.
            Call Relatorio("")

            ' Shown only when every step above finished without an exception.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Reports the message together with the current method's name, read by reflection, and
            ' the form's name. The method then returns normally, leaving whatever inserts had
            ' already run in the temporary tables.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza Do Evento:  " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
