' Builds the current user's rows in the fiscal report work table TMP_REL_FISCAL from several SQL
' views, then starts the report. Saidas_Entradas checks the date range and the numeric filters,
' then turns the form's filter boxes into several WHERE clauses. It deletes this user's old rows
' and runs one INSERT…SELECT per source that cmb_Relatorio and cmb_Layout select. Each source tags
' its rows with a DS_ORIGEM code and a CD_OPERACAO of 2 for outputs or 1 for inputs. After the
' inserts it fills the IPI seal numbers, confirms rows exist, records the elapsed time in Msg and
' calls Relatorio. FiltroNumericoValido runs before any SQL is built and stops filter text that is
' not digits and semicolons.
Imports Microsoft.Office.Interop
Imports MRG.Controls.UI
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Mivorio.Seguranca
Imports System
Imports System.Threading.Thread
Imports System.Windows.Controls
Imports Mivorio
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.AcessoDados.Fiscal
Imports Mivorio.Empresarial.Entities
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.Entities.Responses
Imports AutoMapper

Partial Public Class frm_Rel_Fiscal

    ''' <summary>
    ''' Runs the whole pipeline in a fixed order: validate, build the filters, clear the work table,
    ''' insert outputs then inputs, fill the seal numbers, count the rows, time the run, then
    ''' report. The vendor-origin filter depends on this order, because it reads back rows that the
    ''' output inserts have just written. Any failure is caught at the end and passed to
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Saidas_Entradas()
        Try
            ' Stays True unless a vendor-origin filter finds no invoices in the work table. When
            ' it turns False, the "other outputs" insert is skipped.
            Dim RelatorioCompletoNotasFaturamento As Boolean = True

            ' Start time used at the end to work out how long the SQL stage took. Msg is
            ' overwritten with the final timing before the report runs.
            DtInicio = Date.Now
            Msg = "Inicio da Execução SQL: " & DtInicio.ToString

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtro_Entradas."

            Application.DoEvents()

            ' These checks only mark fields on the shared ErrorProvider and do not exit. All
            ' problems are collected first and acted on together at the Verifica_ErrorProvider
            ' check.
            If IsDate(txt_DtInicial.Text) = False Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtFinal.Text) = False Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                ' The comparison runs only when both texts parse, so CDate cannot fail here. For
                ' example, a final date three days before the initial date puts the error on the
                ' initial-date field.
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then _
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            ' When Verifica_ErrorProvider reports pending errors, the user is warned and focus
            ' moves to a marked field. The method then returns before the loading indicator starts
            ' or any SQL runs.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Every filter that is pasted unquoted into SQL is listed here. CFOP is not listed
            ' because it is quoted as text further down. For example, "12;15" passes, while "12;a"
            ' and "12;;15" fail, so nothing is deleted or inserted.
            If Not FiltroNumericoValido(ed_Filial.Text, ed_Empresa.Text, txt_Entidade.Text, txt_Carteira.Text, txt_FrPagto.Text, txt_Transportador.Text, txt_Vendedor.Text, txt_VendedorOrigem.Text, txt_TipoDoc.Text, txt_CME.Text, txt_Produto.Text, txt_Localizacao_Estoque_Cadastro.Text, txt_UF.Text, txt_SubGrupo.Text, txt_Grupo.Text, txt_SerieNF.Text, txt_Tipo_Embalagem.Text, txt_NrDocumento.Text, txt_Marca.Text, txtUnidadeProdutiva.Text, txt_Tipo_Acesso.Text, txt_Finalidade_Saida.Text, txt_Tecnico.Text, txt_Protocolo_ISP.Text) Then
                MsgBox("Existem Filtros com valores inválidos. Informe apenas códigos numéricos separados por ';'.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' Starts the loading indicator, which is closed by Loading_Fim after all inserts and
            ' the seal-number step.
            Call Procedures.Loading_Inicia(False)

            ' sWhere_Main filters on DT_ENTRADA and feeds the purchases insert and sWhere_Aux.
            ' sWhere_Pri filters on DT_EMISSAO for billing, services and other outputs.
            ' sWhere_Out_Aux feeds the PDV insert. sWhere_Out holds only the join-column filters.
            Dim sWhere_Main As String = ""
            Dim sWhere_Pri As String = ""
            Dim sWhere_Out As String = ""
            Dim sWhere_Out_Aux As String = ""

            ' Reset on every run. Only the document number, brand, productive unit and join
            ' filters add text to it. Each piece begins with the literal ' & Chr(13) & ' sequence,
            ' so each added filter starts with that sequence.
            Ds_Filtro_Relatorio = ""

            ' All three clauses share the same base conditions. Because each one is non-empty from
            ' the start, every filter below can simply append " AND (...)".
            sWhere_Main = "(CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FISCAL = 1) AND (CD_STATUS = 2)"
            sWhere_Pri = "  (CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FISCAL = 1) AND (CD_STATUS = 2)"
            sWhere_Out_Aux = "  (CD_LANCAMENTO > 0) AND (X_EXIBIR_REL_FISCAL = 1) AND (CD_STATUS = 2)"

            ' Dates are formatted as yyyy-MM-dd before CONVERT, so the text sent to SQL Server
            ' does not depend on how the form displays dates. Casting the column to DATE drops the
            ' time of day, so rows from any hour of the final day fall inside BETWEEN.
            sWhere_Main = sWhere_Main & " AND (CONVERT(DATE, DT_ENTRADA, 102) BETWEEN CONVERT(DATE, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATE, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            sWhere_Pri = sWhere_Pri & "     AND (CONVERT(DATE, DT_EMISSAO, 102) BETWEEN CONVERT(DATE, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATE, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CONVERT(DATE, DT_EMISSAO, 102) BETWEEN CONVERT(DATE, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATE, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"


            ' A semicolon list becomes an OR chain wrapped in parentheses, so it stays inside the
            ' surrounding AND chain. For example, "1;3" gives "(CD_FILIAL = 1 OR CD_FILIAL = 3)".
            If Trim(ed_Filial.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If

            ' Same expansion for the company code, added to all three clauses.
            If Trim(ed_Empresa.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_ENTIDADE = " & Replace(txt_Entidade.Text, ";", " OR CD_ENTIDADE = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_ENTIDADE = " & Replace(txt_Entidade.Text, ";", " OR CD_ENTIDADE = ") & ")"
                sWhere_Out_Aux = sWhere_Pri & "     AND (CD_ENTIDADE = " & Replace(txt_Entidade.Text, ";", " OR CD_ENTIDADE = ") & ")"
            End If

            ' Wallet, payment form, carrier and vendor filters below follow the same pattern and
            ' reach all three date clauses.
            If Trim(txt_Carteira.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_CARTEIRA = " & Replace(txt_Carteira.Text, ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_FORMA_PAGAMENTO = " & Replace(txt_FrPagto.Text, ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Trim(txt_Transportador.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_TRANSPORTADOR = " & Replace(txt_Transportador.Text, ";", " OR CD_TRANSPORTADOR = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_TRANSPORTADOR = " & Replace(txt_Transportador.Text, ";", " OR CD_TRANSPORTADOR = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_TRANSPORTADOR = " & Replace(txt_Transportador.Text, ";", " OR CD_TRANSPORTADOR = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_VENDEDOR = " & Replace(txt_Vendedor.Text, ";", " OR CD_VENDEDOR = ") & ")"
            End If

            ' The origin vendor is added to sWhere_Main and sWhere_Out_Aux only. Billing and
            ' services get it through sWhere_AuxOut, and sWhere_Pri never does. It tests the same
            ' CD_VENDEDOR column as the vendor filter above, so when both are filled the two OR
            ' lists must both match.
            If Trim(txt_VendedorOrigem.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_VENDEDOR = " & Replace(txt_VendedorOrigem.Text, ";", " OR CD_VENDEDOR = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_VENDEDOR = " & Replace(txt_VendedorOrigem.Text, ";", " OR CD_VENDEDOR = ") & " ) "
            End If

            ' Document type, CME and product filters apply to all three clauses. Later, the
            ' services insert rewrites the product column name to its own service column.
            If Trim(txt_TipoDoc.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_TIPODOCUMENTO = " & Replace(txt_TipoDoc.Text, ";", " OR CD_TIPODOCUMENTO = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_TIPODOCUMENTO = " & Replace(txt_TipoDoc.Text, ";", " OR CD_TIPODOCUMENTO = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_TIPODOCUMENTO = " & Replace(txt_TipoDoc.Text, ";", " OR CD_TIPODOCUMENTO = ") & ")"
            End If

            If Trim(txt_CME.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_CME = " & Replace(txt_CME.Text, ";", " OR CD_CME = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_CME = " & Replace(txt_CME.Text, ";", " OR CD_CME = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_CME = " & Replace(txt_CME.Text, ";", " OR CD_CME = ") & ")"
            End If

            If Trim(txt_Produto.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
                sWhere_Pri = sWhere_Pri & "     AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & "     AND (CD_MATERIAL = " & Replace(txt_Produto.Text, ";", " OR CD_MATERIAL = ") & ")"
            End If

            ' Stock location filter, added to all three clauses.
            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(txt_Localizacao_Estoque_Cadastro.Text, ";", " OR CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
                sWhere_Pri = sWhere_Pri & " AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(txt_Localizacao_Estoque_Cadastro.Text, ";", " OR CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & " AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(txt_Localizacao_Estoque_Cadastro.Text, ";", " OR CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
            End If

            ' CFOP is matched as text, so each value is quoted and any single quote in it is
            ' doubled before the split. For example, "5102;6102" gives "(DS_CFOP = '5102' OR
            ' DS_CFOP = '6102')".
            If Trim(txt_CFOP.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (DS_CFOP = '" & Replace(Replace(txt_CFOP.Text, "'", "''"), ";", "' OR DS_CFOP = '") & "')"
                sWhere_Pri = sWhere_Pri & " AND (DS_CFOP = '" & Replace(Replace(txt_CFOP.Text, "'", "''"), ";", "' OR DS_CFOP = '") & "')"
                sWhere_Out_Aux = sWhere_Out_Aux & " AND (DS_CFOP = '" & Replace(Replace(txt_CFOP.Text, "'", "''"), ";", "' OR DS_CFOP = '") & "')"
            End If

            ' State filter on CD_ESTADO_ENTIDADE. The PDV insert renames CD_ENTIDADE to
            ' CD_CLIENTE, but it leaves this column alone because "CD_ESTADO_ENTIDADE" does not
            ' contain that exact text.
            If Trim(txt_UF.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_ESTADO_ENTIDADE = " & Replace(txt_UF.Text, ";", " OR CD_ESTADO_ENTIDADE = ") & ")"
                sWhere_Pri = sWhere_Pri & " AND (CD_ESTADO_ENTIDADE = " & Replace(txt_UF.Text, ";", " OR CD_ESTADO_ENTIDADE = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & " AND (CD_ESTADO_ENTIDADE = " & Replace(txt_UF.Text, ";", " OR CD_ESTADO_ENTIDADE = ") & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
                sWhere_Pri = sWhere_Pri & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & " AND (CD_SUBGRUPO = " & Replace(txt_SubGrupo.Text, ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
                sWhere_Pri = sWhere_Pri & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & " AND (CD_GRUPO = " & Replace(txt_Grupo.Text, ";", " OR CD_GRUPO = ") & ")"
            End If

            ' Invoice series is added to sWhere_Pri only, so it limits billing, services and other
            ' outputs but not purchases, other inputs or PDV.
            If Trim(txt_SerieNF.Text) <> "" Then
                sWhere_Pri = sWhere_Pri & " AND (CD_SERIE_NF = " & Replace(txt_SerieNF.Text, ";", " OR CD_SERIE_NF = ") & ")"
            End If

            ' Packaging type is not added to sWhere_Out_Aux, so PDV rows ignore it.
            If Trim(txt_Tipo_Embalagem.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_TIPO_EMBALAGEM = " & Replace(txt_Tipo_Embalagem.Text, ";", " OR CD_TIPO_EMBALAGEM = ") & ")"
                sWhere_Pri = sWhere_Pri & " AND (CD_TIPO_EMBALAGEM = " & Replace(txt_Tipo_Embalagem.Text, ";", " OR CD_TIPO_EMBALAGEM = ") & ")"
            End If

            ' Main and Pri compare NR_DOCUMENTO. The PDV clause compares NR_CUPOM_FISCAL instead,
            ' because the PDV insert fills both document columns from the coupon number.
            If Trim(txt_NrDocumento.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (NR_DOCUMENTO = " & Replace(txt_NrDocumento.Text, ";", " OR NR_DOCUMENTO = ") & ")"
                sWhere_Pri = sWhere_Pri & " AND (NR_DOCUMENTO = " & Replace(txt_NrDocumento.Text, ";", " OR NR_DOCUMENTO = ") & ")"

                sWhere_Out_Aux = sWhere_Out_Aux & " AND (NR_CUPOM_FISCAL = " & Replace(txt_NrDocumento.Text, ";", " OR NR_CUPOM_FISCAL = ") & ")"

                ' First of the filters that also records a line in the report's filter
                ' description.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Número Documento: " & txt_NrDocumento.Text
            End If

            If Trim(txt_Marca.Text) <> "" Then
                sWhere_Pri = sWhere_Pri & " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
                sWhere_Main = sWhere_Main & " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & " AND (CD_MARCA = " & Replace(txt_Marca.Text, ";", " OR CD_MARCA = ") & ")"
                ' The brand line shows both the typed codes and the text currently in lbl_Marca.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Marca: " & txt_Marca.Text & " - " & lbl_Marca.Text
            End If

            If Trim(txtUnidadeProdutiva.Text) <> "" Then
                sWhere_Main = sWhere_Main & " AND (CD_UNIDADE_PRODUTIVA = " & Replace(txtUnidadeProdutiva.Text, ";", " OR CD_UNIDADE_PRODUTIVA = ") & ")"
                sWhere_Pri = sWhere_Pri & " AND (CD_UNIDADE_PRODUTIVA = " & Replace(txtUnidadeProdutiva.Text, ";", " OR CD_UNIDADE_PRODUTIVA = ") & ")"
                sWhere_Out_Aux = sWhere_Out_Aux & " AND (CD_UNIDADE_PRODUTIVA = " & Replace(txtUnidadeProdutiva.Text, ";", " OR CD_UNIDADE_PRODUTIVA = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Unidade Produtiva: " & txtUnidadeProdutiva.Text
            End If

            ' Filtros com Joins
            If Trim(txt_Tipo_Acesso.Text) <> "" Then
                ' Join filters go only into sWhere_Out. That clause is appended to the
                ' other-outputs and other-inputs inserts, the only two sources whose SELECT lists
                ' carry these access, purpose, technician and protocol columns.
                sWhere_Out = sWhere_Out & " AND (CD_TIPO_ACESSO = " & Replace(txt_Tipo_Acesso.Text, ";", " Or CD_TIPO_ACESSO = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Tipo de Acesso: " & txt_Tipo_Acesso.Text
            End If

            If Trim(txt_Finalidade_Saida.Text) <> "" Then
                sWhere_Out = sWhere_Out & " AND (CD_FINALIDADE_SAIDA = " & Replace(txt_Finalidade_Saida.Text, ";", " OR CD_FINALIDADE_SAIDA = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Finalidade de Saída: " & txt_Finalidade_Saida.Text
            End If

            If Trim(txt_Tecnico.Text) <> "" Then
                sWhere_Out = sWhere_Out & " AND (CD_TECNICO = " & Replace(txt_Tecnico.Text, ";", " OR CD_TECNICO = ") & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Técnico: " & txt_Tecnico.Text
            End If

            If Trim(txt_Protocolo_ISP.Text) <> "" Then
                ' The protocol text is inserted as typed rather than expanded into an OR list.
                sWhere_Out = sWhere_Out & " AND (NR_PROTOCOLO_ISP = " & txt_Protocolo_ISP.Text & ")"
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Protocolo ISP: " & txt_Protocolo_ISP.Text
            End If

            ' The status text is set and DoEvents is called before each long statement, so the
            ' user sees which stage is running.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."

            Application.DoEvents()

            ' Only this user's rows are removed. Every insert stamps Codigo_Usuario into
            ' CD_USUARIO, so other users' report data in the shared table is kept.
            CnBanco.Execute("DELETE FROM DBO.TMP_REL_FISCAL WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' sWhere_Aux starts as a copy of sWhere_Main so the vendor-origin IN filter can be
            ' added for other inputs. sWhere_Main itself stays unchanged for the purchases insert.
            Dim sWhere_Aux As String = sWhere_Main

            ' "Entradas e Saidas" runs both this block and the inputs block further down, with
            ' outputs first.
            If cmb_Relatorio.Text = "Saidas" Or cmb_Relatorio.Text = "Entradas e Saidas" Then

                ' Snapshot of sWhere_Pri plus the origin vendor, used only by billing and
                ' services. Taking the copy here keeps the IN filter, which is later added to
                ' sWhere_Pri, out of those two inserts.
                Dim sWhere_AuxOut = sWhere_Pri

                If Trim(txt_VendedorOrigem.Text) <> "" Then sWhere_AuxOut = sWhere_AuxOut & "     AND (CD_VENDEDOR = " & Replace(txt_VendedorOrigem.Text, ";", " OR CD_VENDEDOR = ") & " ) "

                Dim sSqlRessarcimentoIcmsSt As String = ""

                ' Under the ICMS ST refund layout, billing and other outputs keep only rows with a
                ' positive refund amount. The services and PDV inserts are skipped entirely.
                If cmb_Layout.Text = "Ressarcimento ICMS ST" Then sSqlRessarcimentoIcmsSt = " AND VL_RESSARCIMENTO_ICMS_SUBST > 0 "

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Faturamento."
                Application.DoEvents()

                ' The helper receives the layout, the INSERT head, the SELECT, the view name, the
                ' payment-forms table and the key column, and its returned statement is executed.
                ' INSERT and SELECT columns pair by position: CD_CLIENTE fills CD_ENTIDADE,
                ' DT_SAIDA fills DT_ENTREGA, and NR_DOCUMENTO fills both document columns. The
                ' literal 0 fills NR_SELOS_IPI, which PreencherNrSelosIpi works on later. Rows are
                ' tagged 'NFV' with operation 2.
                Call CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_REL_FISCAL(CD_USUARIO,             DS_ORIGEM, CD_LOTE, DS_OBS, DS_OBS_ITEM, CD_OPERACAO, CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_FORNECEDOR_MATERIAL, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE,            DS_CFOP, DS_NATUREZA_OPERACAO,  DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_TOTAL_NF,           VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO,         VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, AL_MARGEM_SUBST, NR_SERIE_NF, CD_TIPO_EMBALAGEM,  NR_ORDEM_CARREGAMENTO, DS_MOTIVO_CANCELAMENTO, VL_RESSARCIMENTO_ICMS_SUBST, CD_NOTA_ENTRADA_RESSARCIMENTO, CD_ITEM_NOTA_ENTRADA_RESSARCIMENTO, VL_ROYALTIE, VL_FCP_ST           , NR_SELOS_IPI, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS ) ",
                    $"SELECT                           {Codigo_Usuario},       'NFV',     CD_LOTE, DS_OBS, DS_OBS_ITEM, 2,           CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_FORNECEDOR_MATERIAL, CD_CLIENTE,  CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, ISNULL(DS_UNIDADE,''), DS_CFOP, DS_NATUREZA, 	         DT_EMISSAO, DT_SAIDA,   NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL, 	     ISNULL(VL_TOTAL_NF,0), VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, 	     VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, AL_MARGEM_SUBST, NR_SERIE_NF, CD_TIPO_EMBALAGEM,  NR_ORDEM_CARREGAMENTO, DS_MOTIVO_CANCELAMENTO, VL_RESSARCIMENTO_ICMS_SUBST, CD_NOTA_ENTRADA_RESSARCIMENTO, CD_ITEM_NOTA_ENTRADA_RESSARCIMENTO, VL_ROYLATIE, ISNULL(VL_FCP_ST, 0), 0           , VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS  FROM DBO.SRE_REL_FATURAMENTO WHERE ({sWhere_AuxOut} {sSqlRessarcimentoIcmsSt})",
                    "SRE_REL_FATURAMENTO", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))

                ' Service invoices are loaded only when the refund layout is not selected.
                If cmb_Layout.Text <> "Ressarcimento ICMS ST" Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Serviços."
                    Application.DoEvents()

                    ' Service code and description go into the material columns. ICMS, ICMS ST,
                    ' freight, insurance, other costs and IPI are written as 0. Replacing
                    ' CD_MATERIAL with CD_SERVICO in the clause lets the product filter match
                    ' service codes in this view. Rows are tagged 'NFS'.
                    Call CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_REL_FISCAL(CD_USUARIO,           DS_ORIGEM, DS_OBS, DS_OBS_ITEM, CD_OPERACAO, CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE,            DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_SERVICOS, VL_TOTAL_NF,           VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_INSS, VL_ISS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RETENCOES, VL_DESCONTO,         VL_DESCONTO_ITEM,  VL_IPI, VL_CSLL, VL_IRRF, NR_SERIE_NF, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_ISS_RETIDO,  NR_ORDEM_CARREGAMENTO, VL_FCP_ST           , NR_SELOS_IPI, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS ) ",
                        $"                         SELECT {Codigo_Usuario},     'NFS',      DS_OBS, DS_OBS_ITEM, 2,           CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_SERVICO,  DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE,  CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_SERVICO,  ISNULL(DS_UNIDADE,''), DS_CFOP, DS_NATUREZA, 	     DT_EMISSAO, DT_SAIDA,   NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL, 	     ISNULL(VL_TOTAL_NF,0), 0,       0,                    VL_PIS, VL_COFINS, VL_INSS, VL_ISS, 0,        0,         0,         VL_DESCONTO_RETENCOES, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM,  0,      VL_CSLL, VL_IRRF, NR_SERIE_NF, VL_INSS_RETIDO, VL_CSLL_RETIDO, VL_PIS_RETIDO, VL_COFINS_RETIDO, VL_IRRF_RETIDO, VL_ISS_RETIDO,  NR_ORDEM_CARREGAMENTO, ISNULL(VL_FCP_ST, 0), 0,            VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS  FROM DBO.SRE_REL_FATURAMENTO_SERVICOS WHERE ({Replace(sWhere_AuxOut, "CD_MATERIAL", "CD_SERVICO")})",
                        "SRE_REL_FATURAMENTO_SERVICOS", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))
                End If

                'Inserir as notas de devolucao dos recibos
                If Trim(txt_VendedorOrigem.Text) <> "" Then

                    ' With an origin-vendor filter, the invoice numbers just written for this user
                    ' are read back from the billing and services inserts. The other-outputs and
                    ' other-inputs queries are then limited to documents imported from those
                    ' invoices.
                    Dim TabelaTemp As New ADODB.Recordset
                    Dim sCliPDV As String = ""
                    Dim sSqlAux As String = ""

                    With TabelaTemp
                        .ActiveConnection = CnBanco
                        ' A client-side cursor lets RecordCount report the real row count, which
                        ' the check below depends on.
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        sSqlAux = "SELECT CD_LANCAMENTO FROM DBO.TMP_REL_FISCAL WHERE CD_USUARIO = " & Codigo_Usuario

                        Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TabelaTemp, sSqlAux)
                        sSqlAux = String.Empty

                        ' Builds a comma list for SQL IN. For example, rows 10, 10 and 11 give
                        ' "10,11" plus a repeat. There is one row per item, so numbers can repeat,
                        ' which IN tolerates.
                        If .RecordCount > 0 Then
                            .MoveFirst()
                            Do While .EOF = False
                                If Trim(sCliPDV) = "" Then
                                    sCliPDV = .Fields("CD_LANCAMENTO").Value
                                Else
                                    sCliPDV = sCliPDV & "," & .Fields("CD_LANCAMENTO").Value
                                End If
                                .MoveNext()
                            Loop
                        End If

                        ' The recordset is closed before the list is used.
                        .Close()
                    End With

                    TabelaTemp = Nothing

                    ' With matches, both sWhere_Pri and sWhere_Aux gain the IN filter, so other
                    ' outputs and other inputs keep only imported documents. With no match, other
                    ' outputs are skipped, but other inputs still run on sWhere_Aux without the IN
                    ' filter.
                    If Trim(sCliPDV) <> "" Then
                        sWhere_Pri = sWhere_Pri & " AND (CD_NOTA_FATURAMENTO_IMPORTADA IN (" & sCliPDV & ") )"
                        sWhere_Aux = sWhere_Aux & " AND (CD_NOTA_FATURAMENTO_IMPORTADA IN (" & sCliPDV & ") )"
                    Else
                        RelatorioCompletoNotasFaturamento = False
                    End If
                End If

                ' Skipped only when a vendor-origin filter found no billing or service invoices.
                If RelatorioCompletoNotasFaturamento Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Outras Notas de Saídas."
                    Application.DoEvents()

                    ' Other outputs use sWhere_Pri (including any IN filter), the refund condition
                    ' and the join filters. NR_CUPOM_FISCAL is set to 0, product totals fill
                    ' VL_TOTAL_PRODUTOS and ISNULL(VL_TOTAL, 0) fills VL_TOTAL_NF. Rows are tagged
                    ' 'OUS'.
                    Call CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_REL_FISCAL(CD_USUARIO,            DS_ORIGEM,  CD_LOTE, DS_OBS, DS_OBS_ITEM, CD_OPERACAO, CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE,            DS_CFOP, DS_NATUREZA_OPERACAO,  DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_TOTAL_NF,            VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO,         VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, AL_MARGEM_SUBST, NR_SERIE_NF, CD_TIPO_EMBALAGEM,  NR_ORDEM_CARREGAMENTO, DS_MOTIVO_CANCELAMENTO, DS_MOTIVO_DEVOLUCAO, VL_RESSARCIMENTO_ICMS_SUBST, CD_NOTA_ENTRADA_RESSARCIMENTO, CD_ITEM_NOTA_ENTRADA_RESSARCIMENTO, VL_FCP_ST ,NR_SELOS_IPI, CD_TIPO_ACESSO, DS_TIPO_ACESSO,CD_FINALIDADE_SAIDA, DS_FINALIDADE_SAIDA, CD_TECNICO, DS_ENTIDADE, NR_PROTOCOLO_ISP, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS ) ",
                        $"SELECT                           {Codigo_Usuario},      'OUS',      CD_LOTE, DS_OBS, DS_OBS_ITEM, 2,           CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, ISNULL(DS_UNIDADE,''), DS_CFOP, DS_NATUREZA, 	         DT_EMISSAO, DT_SAIDA,   NR_DOCUMENTO, 0,               NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, ISNULL(VL_TOTAL, 0),    VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, 	      VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, AL_ICMS, VL_IPI, AL_MARGEM_SUBST, NR_SERIE_NF, CD_TIPO_EMBALAGEM,  NR_ORDEM_CARREGAMENTO, DS_MOTIVO_CANCELAMENTO, DS_MOTIVO_DEVOLUCAO, VL_RESSARCIMENTO_ICMS_SUBST, CD_NOTA_ENTRADA_RESSARCIMENTO, CD_ITEM_NOTA_ENTRADA_RESSARCIMENTO, ISNULL(VL_FCP_ST, 0),0 , CD_TIPO_ACESSO, DS_TIPO_ACESSO,CD_FINALIDADE_SAIDA, DS_FINALIDADE_SAIDA, CD_TECNICO, DS_ENTIDADE, NR_PROTOCOLO_ISP, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS  FROM DBO.SRE_REL_OUTRAS_SAIDAS WHERE ({sWhere_Pri} {sSqlRessarcimentoIcmsSt} {sWhere_Out}) ",
                            "SRE_REL_OUTRAS_SAIDAS", "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))

                End If

                ' ################ NF-e Cupom Fiscal (Posição 1) e NFc-e (Posição 2) ################ '
                If cmb_Exibir_Cupom_Fiscal.SelectedIndex = 1 And cmb_Layout.Text <> "Ressarcimento ICMS ST" Then
                    ' Runs only for combo index 1 and never under the refund layout.
                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Vendas PDV/ECF."

                    Application.DoEvents()

                    ' The PDV view exposes the customer as CD_CLIENTE, so CD_ENTIDADE is renamed
                    ' in the clause. The coupon number fills both document columns and the coupon
                    ' date fills DT_ENTREGA. Plate is written as empty text and freight,
                    ' insurance, other costs and seals as 0. This statement is executed directly,
                    ' not through the payment-form helper. Rows are tagged 'PDV'.
                    Call CnBanco.Execute("INSERT INTO DBO.TMP_REL_FISCAL(CD_USUARIO,           DS_ORIGEM, CD_OPERACAO, CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE,            DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA,      NR_DOCUMENTO,    NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_TOTAL_NF,            VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE,  VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_DESCONTO_ITEM, AL_ICMS, AL_MARGEM_SUBST, NR_SELOS_IPI, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS ) " &
                        "SELECT 				              " & Codigo_Usuario & " , 'PDV',      2,         CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_CLIENTE,  CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, ISNULL(DS_UNIDADE,''), DS_CFOP, DS_NATUREZA, 	        DT_EMISSAO, DT_CUPOM_FISCAL, NR_CUPOM_FISCAL, NR_CUPOM_FISCAL, NR_QUANTIDADE, '',       VL_UNITARIO, VL_TOTAL, 	        ISNULL(VL_TOTAL_NF, 0), VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST,        Vl_PIS, VL_COFINS, 0,         0,         0,         VL_DESCONTO, VL_DESCONTO_ITEM, AL_ICMS, AL_MARGEM_SUBST, 0           , VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS  FROM DBO.SRE_REL_FATURAMENTO_PDV WHERE (" & Replace(sWhere_Out_Aux, "CD_ENTIDADE", "CD_CLIENTE") & ")")
                End If
                ' #################################################################################### '

            End If

            ' The inputs stage runs after outputs, so when both are selected all rows share one
            ' work table under the same user.
            If cmb_Relatorio.Text = "Entradas" Or cmb_Relatorio.Text = "Entradas e Saidas" Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Outras Notas de Entradas."

                Application.DoEvents()

                ' Other inputs combine sWhere_Aux with sWhere_Out. This works because sWhere_Out
                ' is either empty or starts with " AND". Rows are tagged 'ENO' with operation 1
                ' and NR_CUPOM_FISCAL 0.
                Call CnBanco.Execute("INSERT INTO DBO.TMP_REL_FISCAL(CD_USUARIO,           DS_ORIGEM, CD_LOTE, DS_OBS, DS_OBS_ITEM, CD_OPERACAO, CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE,            DS_CFOP, DS_NATUREZA_OPERACAO,  DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_TOTAL_NF,            VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS,  VL_DESCONTO,         VL_DESCONTO_ITEM, VL_FUNRURAL, AL_ICMS, AL_MARGEM_SUBST, NR_SERIE_NF, VL_ROYALTIE, VL_IPI, CD_TIPO_EMBALAGEM, DS_MOTIVO_CANCELAMENTO, DS_MOTIVO_DEVOLUCAO, VL_FCP_ST,NR_SELOS_IPI, CD_TIPO_ACESSO, DS_TIPO_ACESSO,CD_FINALIDADE_SAIDA, DS_FINALIDADE_SAIDA, CD_TECNICO, DS_TECNICO, NR_PROTOCOLO_ISP, VL_II, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS ) " &
                                      "SELECT                     " & Codigo_Usuario & " , 'ENO',      CD_LOTE, DS_OBS, DS_OBS_ITEM, 1,           CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, ISNULL(DS_UNIDADE,''), DS_CFOP, DS_NATUREZA, 	       DT_EMISSAO, DT_SAIDA,   NR_DOCUMENTO, 0,               NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, ISNULL(VL_TOTAL, 0),    VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, 	    VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS,  VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, VL_FUNRURAL, AL_ICMS, AL_MARGEM_SUBST, NR_SERIE_NF, VL_ROYALTIE, VL_IPI, CD_TIPO_EMBALAGEM, DS_MOTIVO_CANCELAMENTO, DS_MOTIVO_DEVOLUCAO, ISNULL(VL_FCP_ST, 0),0, CD_TIPO_ACESSO, DS_TIPO_ACESSO,CD_FINALIDADE_SAIDA, DS_FINALIDADE_SAIDA, CD_TECNICO, DS_TECNICO, NR_PROTOCOLO_ISP, VL_II, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS  FROM DBO.SRE_REL_OUTRAS_ENTRADAS WHERE (" & sWhere_Aux & sWhere_Out & ")")

                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Compras Notas de Entradas."

                Application.DoEvents()

                ' Purchases filter on DT_ENTRADA through sWhere_Main and write the entry date into
                ' DT_ENTREGA. VL_FRETENF fills VL_FRETE and a null ICMS mono value becomes 0. The
                ' join columns are written as NULL and sWhere_Out is not applied, so join filters
                ' do not reduce purchases. Rows are tagged 'ENC'.
                Call CnBanco.Execute("INSERT INTO DBO.TMP_REL_FISCAL(CD_USUARIO,             DS_ORIGEM, CD_LOTE, DS_OBS, DS_OBS_ITEM, CD_OPERACAO, CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE            , DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_TOTAL_NF        , VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE,   VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_DESCONTO_ITEM, VL_FUNRURAL, VL_ICMS_MONO,            AL_ICMS, AL_MARGEM_SUBST, NR_SERIE_NF, VL_IPI, VL_DESPESAS_ACESSORIAS, NR_ORDEM_CARREGAMENTO, VL_FCP_ST,NR_SELOS_IPI   ,  CD_TIPO_ACESSO,         DS_TIPO_ACESSO,         CD_FINALIDADE_SAIDA,         DS_FINALIDADE_SAIDA,         CD_TECNICO,         DS_TECNICO,         NR_PROTOCOLO_ISP   , VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS  ) " &
                                                   "SELECT     				   " & Codigo_Usuario & " ,'ENC',      CD_LOTE, DS_OBS, DS_OBS_ITEM, 1,           CD_NCM, CD_EX, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, ISNULL( DS_UNIDADE,''), DS_CFOP, DS_NATUREZA,          DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, 0,               NR_QUANTIDADE, NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, ISNULL(VL_TOTAL, 0), VL_BASE_ICMS, VL_BASE_ICMS_SUBST, VL_ICMS, VL_ICMS_SUBST, 	      VL_PIS, VL_COFINS, VL_FRETENF, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_DESCONTO_ITEM, VL_FUNRURAL, ISNULL(VL_ICMS_MONO, 0), AL_ICMS, AL_MARGEM_SUBST, NR_SERIE_NF, VL_IPI, VL_DESPESAS_ACESSORIAS, NR_ORDEM_CARREGAMENTO, ISNULL(VL_FCP_ST,0),0, NULL AS CD_TIPO_ACESSO, NULL AS DS_TIPO_ACESSO, NULL AS CD_FINALIDADE_SAIDA, NULL AS DS_FINALIDADE_SAIDA, NULL AS CD_TECNICO, NULL AS DS_TECNICO, NULL AS NR_PROTOCOLO_ISP, VL_CUSTO_MEDIO, VL_BASE_IMPOSTO_SELETIVO, AL_IMPOSTO_SELETIVO, VL_IMPOSTO_SELETIVO, VL_BASE_IBS_MUNICIPAL, AL_IBS_MUNICIPAL, AL_REDUCAO_IBS_MUNICIPAL, AL_EFETIVA_IBS_MUNICIPAL, VL_IBS_MUNICIPAL, VL_BASE_IBS_ESTADUAL, AL_IBS_ESTADUAL, AL_REDUCAO_IBS_ESTADUAL, AL_EFETIVA_IBS_ESTADUAL, VL_IBS_ESTADUAL, VL_BASE_CBS, AL_CBS, AL_REDUCAO_CBS, AL_EFETIVA_CBS, VL_CBS,CD_CST_IBS_CBS, CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS  FROM DBO.SRE_REL_COMPRAS WHERE (" & sWhere_Main & ")")
            End If

            ' Runs once after all inserts, so it sees every row written for this user. Each insert
            ' above leaves NR_SELOS_IPI at 0.
            PreencherNrSelosIpi(cmbApresentarSelosIpi.SelectedIndex)

            sWhere_Pri = String.Empty
            sWhere_Main = String.Empty

            ' The loading indicator closes before the row check, so it is also closed when there
            ' is nothing to report.
            Call Procedures.Loading_Fim(False)

            ' When Busca_RecordCount returns False, the method ends without the report and without
            ' setting the "Pronto." status.
            If Not Busca_RecordCount("TMP_REL_FISCAL", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            ' Timing covers validation through the seal-number step. For example, 2500 ms gives
            ' TotalEmSegundos 2.5, shown as 2.5000 under the "#,##0.0000" format.
            DtFim = Date.Now
            Ts = DtFim.Subtract(DtInicio)
            TotalEmMilesegundos = Ts.TotalMilliseconds
            TotalEmSegundos = TotalEmMilesegundos / 1000

            Msg = "Fim da Execução do SQL: " & DtFim.ToString & _
                  vbNewLine & "Tempo Total gasto em Milesegundos: " & _
                  TotalEmMilesegundos.ToString & " equivalente a " & TotalEmSegundos.ToString("#,##0.0000") & " Segundos."

            ' Relatorio runs only after this user's rows are in TMP_REL_FISCAL and Msg holds the
            ' final timing text.
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors are reported with the method name. The status bar keeps the text of the stage
            ' that failed.
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False as soon as any non-empty filter has a part that is not a whole number, with
    ''' one leading minus allowed. Returns True when all filters are empty or every part passes. For
    ''' example, "5 ; 7" and "-5" pass, while "5;", "--5" and "5.0" fail.
    ''' </summary>
    Private Function FiltroNumericoValido(ByVal ParamArray textos() As String) As Boolean
        For Each texto As String In textos
            ' Empty or blank filters are not checked, matching the Trim(...) <> "" tests that skip
            ' them when the SQL is built.
            If Trim(texto) = "" Then Continue For
            For Each parte As String In texto.Split(";"c)
                Dim p As String = Trim(parte)
                ' Removes at most one minus sign, so a second minus is left in place and fails the
                ' pattern below.
                If p.StartsWith("-") Then p = p.Substring(1)
                ' An empty part, for example from a trailing or doubled semicolon, is rejected. So
                ' is any part containing a character outside 0-9, which the Like pattern detects.
                If p = "" OrElse p Like "*[!0-9]*" Then Return False
            Next
        Next
        Return True
    End Function

End Class
