' Builds the "Contas a Receber" financial report for the current user by filling the per-user
' temporary table TMP_FINANCEIRO_CONTAS_ARECEBER, and for cost layouts TMP_CUSTOS, with SQL
' assembled from the form's filter fields. Filtro_Codigos reduces each code field to digits and
' ';', and the caller turns that list into an OR chain inside parentheses. Contas_AReceber first
' validates the inputs and then clears the user's old rows. It then inserts receivable titles, and
' optionally received cheques, projections and client advances, before pruning rows by layout.
' Finally it applies Antecipar_Postergar_CR_CP, confirms that rows exist and calls Relatorio, so
' each step depends on the rows left by the step before it.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Text
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Imports Mivorio.Negocios
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios
Imports System.Reflection.PropertyInfo
Imports dalroLor.Procedures
Imports dalroLor.Funcoes
Imports dalroLor.Negocio.Modulos.Contas_Previsao_Consolidacao.Model
Imports Mivorio.Empresarial.Design.Abstracoes.Forms
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

#Region "Contas a Receber"

    ''' <summary>
    ''' Keeps only digits and ';' so that the text joined into the SQL below holds nothing but a
    ''' code list. For example, "12; 3a;7" becomes "12;3;7", and Replace then turns that into
    ''' "CD_EMPRESA = 12 OR CD_EMPRESA = 3 OR CD_EMPRESA = 7" inside the caller's parentheses.
    ''' Spaces also separate codes, empty terms are skipped, and with no code at all "NULL" is
    ''' returned, which matches no row.
    ''' </summary>
    Private Shared Function Filtro_Codigos(ByVal texto As String) As String
        ' Collects the accepted codes joined by single ';' separators; this becomes the returned
        ' list.
        Dim sb As New StringBuilder()
        ' Holds the digits of the code being read until a separator closes it.
        Dim atual As New StringBuilder()
        ' The appended ';' acts as a sentinel, so the last code is flushed by the same branch as
        ' the others without a separate check after the loop.
        For Each ch As Char In texto & ";"
            ' Other characters are dropped without splitting a code, so "3a7" yields the single
            ' code "37", while "3 7" yields "3;7".
            If ch >= "0"c AndAlso ch <= "9"c Then
                atual.Append(ch)
            ElseIf (ch = ";"c OrElse Char.IsWhiteSpace(ch)) AndAlso atual.Length > 0 Then
                ' A separator is written only between two codes, so the list never starts or ends
                ' with ';' and Replace in the caller never produces an empty "OR CD_X = " term.
                If sb.Length > 0 Then sb.Append(";"c)
                sb.Append(atual.ToString())
                ' Clears the builder so the next code starts empty while the same instance is
                ' reused.
                atual.Length = 0
            End If
        Next
        If sb.Length = 0 Then Return "NULL"
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Runs the whole report: validate, build the title and cheque filters, clear and refill the
    ''' user's temp rows, prune by layout, then print. Any exception goes to Trata_Erros, and no
    ''' report is produced on that path.
    ''' </summary>
    Private Sub Contas_AReceber()

        Try

            ' DoEvents after each status change lets the status bar repaint before the next
            ' blocking database call; the same pattern repeats before every long step below.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' The validation steps only register errors on the shared ErrorProvider and do not
            ' stop. All problems are collected, and the Verifica_ErrorProvider check decides
            ' whether to abort.
            If Not IsDate(txt_DtInicial.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Order is compared only when both texts parse as dates, so a missing date reports
            ' just "Informe..." and not a range error too.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The document range is checked only when both ends are numeric; if either end is
            ' blank or not numeric, the NR_DOCUMENTO filter below is skipped entirely rather than
            ' treated as an error.
            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                If CDbl(txt_NrDocumento_Final.Text) < CDbl(txt_NrDocumento_Inicial.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumento_Final, "Documento Final Inferior a Documento Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The first point where the routine can return early. It runs before Loading_Inicia
            ' and before any DELETE, so a rejected form leaves the previous temp data untouched.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Procedures.Loading_Inicia(False)

            Dim Qr_Sql As String = ""
            Dim Qr_Sql_Cheques As String = ""

            ' Titles exclude returned items through X_DEVOLVIDO, and the cheque filter has no such
            ' condition. From here on the two strings receive mostly the same clauses, with the
            ' differences noted where they occur.
            Qr_Sql = "(CD_LANCAMENTO > 0) AND (X_DEVOLVIDO = 0)"
            Qr_Sql_Cheques = "(CD_LANCAMENTO > 0)"

            ' Index 0 keeps only titles not grouped into a combined slip, and any other index
            ' keeps only grouped ones; there is no option for both.
            If cmb_Somente_Titulos_Faturas_Agrupadas.SelectedIndex = 0 Then
                Qr_Sql += " AND X_BOLETO_AGRUPADO = 0"
                Qr_Sql_Cheques += " AND X_BOLETO_AGRUPADO = 0"
            Else
                Qr_Sql += " AND X_BOLETO_AGRUPADO = 1"
                Qr_Sql_Cheques += " AND X_BOLETO_AGRUPADO = 1"
            End If

            ' The situation filter built by GeraFiltroSituacao is applied to both strings, so
            ' titles and cheques share the same situation selection.
            Qr_Sql = GeraFiltroSituacao(Qr_Sql)
            Qr_Sql_Cheques = GeraFiltroSituacao(Qr_Sql_Cheques)

            ' Each code field below follows one shape. For example, Empresa "1;4" appends " AND
            ' (CD_EMPRESA = 1 OR CD_EMPRESA = 4)". The parentheses keep the ORs from escaping the
            ' surrounding AND chain.
            If Trim(ed_Empresa.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_EMPRESA = " & Replace(Filtro_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_EMPRESA = " & Replace(Filtro_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_FILIAL = " & Replace(Filtro_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_FILIAL = " & Replace(Filtro_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_CLIENTE = " & Replace(Filtro_Codigos(txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CLIENTE = " & Replace(Filtro_Codigos(txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_VENDEDOR = " & Replace(Filtro_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_VENDEDOR = " & Replace(Filtro_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
            End If

            If Trim(txt_Carteira_Parcela.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_CARTEIRA_PARCELA = " & Replace(Filtro_Codigos(txt_Carteira_Parcela.Text), ";", " OR CD_CARTEIRA_PARCELA = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CARTEIRA_PARCELA = " & Replace(Filtro_Codigos(txt_Carteira_Parcela.Text), ";", " OR CD_CARTEIRA_PARCELA = ") & ")"
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_CARTEIRA = " & Replace(Filtro_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CARTEIRA = " & Replace(Filtro_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If

            If Trim(txt_Portador.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_PORTADOR = " & Replace(Filtro_Codigos(txt_Portador.Text), ";", " OR CD_PORTADOR = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_PORTADOR = " & Replace(Filtro_Codigos(txt_Portador.Text), ";", " OR CD_PORTADOR = ") & ")"
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_FORMA_PAGAMENTO = " & Replace(Filtro_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_FORMA_PAGAMENTO = " & Replace(Filtro_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_GRUPO = " & Replace(Filtro_Codigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_GRUPO = " & Replace(Filtro_Codigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Trim(txt_Impressora.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_IMPRESSORA = " & Replace(Filtro_Codigos(txt_Impressora.Text), ";", " OR CD_IMPRESSORA = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_IMPRESSORA = " & Replace(Filtro_Codigos(txt_Impressora.Text), ";", " OR CD_IMPRESSORA = ") & ")"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_TIPO_ENTIDADE = " & Replace(Filtro_Codigos(txt_Tipo.Text), ";", " OR CD_TIPO_ENTIDADE = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_TIPO_ENTIDADE = " & Replace(Filtro_Codigos(txt_Tipo.Text), ";", " OR CD_TIPO_ENTIDADE = ") & ")"
            End If

            If Trim(txt_Regiao.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_REGIAO = " & Replace(Filtro_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_REGIAO = " & Replace(Filtro_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") & ")"
            End If

            ' City is not a column of the source views here, so clients are matched through a
            ' subquery that selects the entity codes of TBL_ENTIDADES in the chosen cities.
            If Trim(txt_Cidade.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_CLIENTE IN (SELECT CD_ENTIDADE FROM TBL_ENTIDADES WHERE (CD_CIDADE = " & Replace(Filtro_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")))"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CLIENTE IN (SELECT CD_ENTIDADE FROM TBL_ENTIDADES WHERE (CD_CIDADE = " & Replace(Filtro_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")))"
            End If

            If Trim(txt_Convenio.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_CONVENIO = " & Replace(Filtro_Codigos(txt_Convenio.Text), ";", " OR CD_CONVENIO = ") & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CONVENIO = " & Replace(Filtro_Codigos(txt_Convenio.Text), ";", " OR CD_CONVENIO = ") & ")"
            End If

            ' The convênio-lançamento filter and the currency filter further down are added only
            ' to the titles string; cheques are not restricted by them.
            If Trim(txt_Convenio_Empresa.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_CONVENIO_LANCAMENTO = " & Replace(Filtro_Codigos(txt_Convenio_Empresa.Text), ";", " OR CD_CONVENIO_LANCAMENTO = ") & ")"
            End If

            ' The BETWEEN bounds pass through Numero_Sql rather than Filtro_Codigos, and the
            ' earlier check only ensured Final is not below Inicial.
            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                Qr_Sql = Qr_Sql + " AND (NR_DOCUMENTO BETWEEN " & Numero_Sql(txt_NrDocumento_Inicial.Text) & " AND " & Numero_Sql(txt_NrDocumento_Final.Text) & ")"
                Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (NR_DOCUMENTO BETWEEN " & Numero_Sql(txt_NrDocumento_Inicial.Text) & " AND " & Numero_Sql(txt_NrDocumento_Final.Text) & ")"
            End If

            If Trim(txt_Moeda.Text) <> "" Then
                Qr_Sql = Qr_Sql + " AND (CD_MOEDA = " & Replace(Filtro_Codigos(txt_Moeda.Text), ";", " OR CD_MOEDA = ") & ")"
            End If

            ' Boleto selection combines with the Convênio field. For example, index 1 with
            ' Convênio empty adds "(CD_CONVENIO > 0) AND (X_GEROU_REMESSA = 0)", and with Convênio
            ' filled the CD_CONVENIO test is dropped because that filter already restricts the
            ' convênio. Index 0 adds nothing.
            Select Case cmb_Boletos.SelectedIndex
                Case 0
                Case 1
                    If Trim(txt_Convenio.Text) <> "" Then
                        Qr_Sql = Qr_Sql + " AND (X_GEROU_REMESSA = 0)"
                        Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (X_GEROU_REMESSA = 0)"
                    Else
                        Qr_Sql = Qr_Sql + " AND (CD_CONVENIO > 0) AND (X_GEROU_REMESSA = 0)"
                        Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CONVENIO > 0) AND (X_GEROU_REMESSA = 0)"
                    End If
                Case 2
                    If Trim(txt_Convenio.Text) <> "" Then
                        Qr_Sql = Qr_Sql + " AND (X_GEROU_REMESSA = 1)"
                        Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (X_GEROU_REMESSA = 1)"
                    Else
                        Qr_Sql = Qr_Sql + " AND (CD_CONVENIO > 0) AND (X_GEROU_REMESSA = 1)"
                        Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CONVENIO > 0) AND (X_GEROU_REMESSA = 1)"
                    End If
                ' Index 3 asks for titles without a convênio (CD_CONVENIO IS NULL), except when a
                ' Convênio is typed; then it behaves exactly like index 1.
                Case 3
                    If Trim(txt_Convenio.Text) <> "" Then
                        Qr_Sql = Qr_Sql + " AND (X_GEROU_REMESSA = 0)"
                        Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (X_GEROU_REMESSA = 0)"
                    Else
                        Qr_Sql = Qr_Sql + " AND (CD_CONVENIO IS NULL) AND (X_GEROU_REMESSA = 0)"
                        Qr_Sql_Cheques = Qr_Sql_Cheques + " AND (CD_CONVENIO IS NULL) AND (X_GEROU_REMESSA = 0)"
                    End If
            End Select

            ' The date clauses are concatenated directly after Qr_Sql inside the WHERE
            ' parentheses, so the returned text must carry its own leading connector. Titles and
            ' cheques get separate versions through the Boolean argument.
            Dim _Qr_Sql_Datas As String = montarFiltrosData(False)
            Dim _Qr_Sql_Datas_Cheques As String = montarFiltrosData(True)

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' All temp rows are scoped by CD_USUARIO, so clearing only this user's rows lets
            ' several users run the report at once. It also means every insert below must write
            ' Codigo_Usuario.
            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_ARECEBER WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            ' Títulos a Receber
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Contas a Receber."
            Application.DoEvents()
            ' Titles are tagged 'CR' in DS_ORIGEM. The stored balance adds the interest and fine
            ' computed for settlement, so a title with saldo 100, juros 2 and multa 3 is stored
            ' with VL_SALDO 105.
            CnBanco.Execute("INSERT INTO " & _
                             "DBO.TMP_FINANCEIRO_CONTAS_ARECEBER(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_CARTEIRA_PARCELA, DS_CARTEIRA_PARCELA, CD_FORMA_PAGTO,     CD_CLIENTE, CD_VENDEDOR, CD_REGIAO, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_RECEBIMENTO, VL_SALDO, NR_NOSSO_NUMERO, CD_CONVENIO, X_DESCONTADO, X_ENDOSSO, X_SEM_LUCRO, X_CARTORIO, X_PROTESTADO, X_SPC, X_SERASA, X_SUSTADO, X_PRIMEIRA_CARTA, X_SEGUNDA_CARTA, X_LIQUIDACAO_DESCONTO, DT_ATUALIZOU_SITUACAO, CD_CONVENIO_LANCAMENTO, CD_IMPRESSORA, CD_LANCAMENTO_AGRUPADO, VL_JUROS_CALCULADO, VL_JUROS_CALCULADO_BAIXA_TITULOS, VL_MULTA_CALCULADO, VL_MULTA_CALCULADO_BAIXA_TITULOS, CD_MOEDA, DS_MOEDA, DS_SITUACAO) " & _
                            "SELECT 	                      		    " & Codigo_Usuario & " , CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_CARTEIRA_PARCELA, DS_CARTEIRA_PARCELA, CD_FORMA_PAGAMENTO, CD_CLIENTE, CD_VENDEDOR, CD_REGIAO, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CR',       NR_DOCUMENTO, NR_PARCELAS, " &
                                                  "VL_PARCELA, VL_RECEBIMENTO, VL_SALDO + VL_JUROS_CALCULADO_BAIXA_TITULOS + VL_MULTA_CALCULADO_BAIXA_TITULOS, NR_NOSSO_NUMERO, CD_CONVENIO, X_DESCONTADO, X_ENDOSSO, X_SEM_LUCRO, X_CARTORIO, X_PROTESTADO, X_SPC, X_SERASA, X_SUSTADO, X_PRIMEIRA_CARTA, X_SEGUNDA_CARTA, X_LIQUIDACAO_DESCONTO, DT_ATUALIZOU_SITUACAO, CD_CONVENIO_LANCAMENTO, CD_IMPRESSORA, CD_LANCAMENTO_AGRUPADO, VL_JUROS_CALCULADO, VL_JUROS_CALCULADO_BAIXA_TITULOS, VL_MULTA_CALCULADO, VL_MULTA_CALCULADO_BAIXA_TITULOS, CD_MOEDA, DS_MOEDA, " & QueryBuscaSituacao() & " " &
                                          "FROM DBO.SRE_FINANCEIRO_TITULOS_ARECEBER " & _
                                          "WHERE (" & Qr_Sql & _Qr_Sql_Datas & ")")

            ' Cheques Recebidos
            If cmb_Exibir_Cheques.SelectedIndex = 1 Then
                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Cheques Recebidos."
                Application.DoEvents()

                ' Cheques are tagged 'CH' and forced to a single installment (NR_PARCELA and
                ' NR_PARCELAS both 1), with X_CHEQUE_EMITIDO 1. The receipt, interest and fine
                ' columns are not filled for them.
                CnBanco.Execute("INSERT INTO " & _
                                 "DBO.TMP_FINANCEIRO_CONTAS_ARECEBER(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_CARTEIRA_PARCELA, DS_CARTEIRA_PARCELA, CD_FORMA_PAGTO,     CD_CLIENTE, CD_VENDEDOR, CD_REGIAO, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM, NR_DOCUMENTO, NR_PARCELAS, VL_PARCELA, VL_SALDO, DT_ATUALIZOU_SITUACAO, X_CHEQUE_EMITIDO, DS_SITUACAO) " & _
                                "SELECT 	                      		    " & Codigo_Usuario & " , CD_LANCAMENTO, 1,          CD_EMPRESA, CD_FILIAL, CD_CARTEIRA, CD_CARTEIRA_PARCELA, DS_CARTEIRA_PARCELA, CD_FORMA_PAGAMENTO, CD_CLIENTE, CD_VENDEDOR, CD_REGIAO, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'CH',       NR_DOCUMENTO, 1,           VL_PARCELA, VL_SALDO, DT_ATUALIZOU_SITUACAO, 1, " & QueryBuscaSituacao() & " " & _
                                          "FROM DBO.SRE_FINANCEIRO_CHEQUES_RECEBIDOS_ARECEBER " & _
                                          "WHERE (" & Qr_Sql_Cheques & _Qr_Sql_Datas_Cheques & ")")
            End If

            ' Both conditions are needed: the panel must be visible and the option chosen,
            ' otherwise the projection rows are cleared instead.
            If pnlExibirProjecoesFinanceiras.Visible = True And cmbExibirProjecoesFinanceiras.SelectedIndex = 1 Then

                ' The insert that follows reads this user's CD_TIPO = 2 rows from
                ' TMP_FINANCEIRO_PROJECOES, so Projecoes must run first.
                Projecoes(True)

                ' Projection rows are tagged 'PJÇ'. Their amount goes to VL_PROJECAO_RECEBER while
                ' VL_PARCELA is 0, which keeps them out of the ordinary installment total.
                ' NR_PARCELAS repeats NR_PARCELA.
                CnBanco.Execute(" INSERT INTO " & _
                                 "DBO.TMP_FINANCEIRO_CONTAS_ARECEBER(CD_USUARIO,              CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  CD_VENDEDOR, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE,  DS_ORIGEM,   NR_PARCELAS, VL_PARCELA , NR_DOCUMENTO, VL_PROJECAO_RECEBER )  " & _
                               "SELECT 	                      		        " & Codigo_Usuario & " , CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_VENDEDOR, DT_EMISSAO, DT_VENCIMENTO, DS_REFERENTE, 'PJÇ',        NR_PARCELA  ,  0          , 0          , VL_PARCELA FROM DBO.TMP_FINANCEIRO_PROJECOES " & _
                                          "WHERE CD_USUARIO = " & Codigo_Usuario & " AND CD_TIPO = 2")

            Else

                frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
                Application.DoEvents()
                ' Removing the user's projection rows stops data from an earlier run from
                ' remaining in that table when projections are not requested.
                CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_PROJECOES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            End If

            'ADIANTAMENTOS
            If cmb_Exibir_Adiantamentos.SelectedIndex = 0 Then
                ' Qr_Sql is reused here because the title insert is already done. Advances are
                ' filtered only by company, branch, entity and city; the other title filters and
                ' the date range do not apply.
                Qr_Sql = "(CD_ID > 0) AND (X_ADTO_CLIENTE = 1)"

                If Trim(ed_Empresa.Text) <> "" Then
                    Qr_Sql = Qr_Sql + " AND (CD_EMPRESA = " & Replace(Filtro_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                End If

                If Trim(ed_Filial.Text) <> "" Then
                    Qr_Sql = Qr_Sql + " AND (CD_FILIAL = " & Replace(Filtro_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                End If

                If Trim(txt_Entidade.Text) <> "" Then
                    Qr_Sql = Qr_Sql + " AND (CD_ENTIDADE = " & Replace(Filtro_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                End If

                If Trim(txt_Cidade.Text) <> "" Then
                    Qr_Sql = Qr_Sql + " AND (CD_ENTIDADE IN (SELECT CD_ENTIDADE FROM TBL_ENTIDADES WHERE (CD_CIDADE = " & Replace(Filtro_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")))"
                End If

                ' The server date is used as both issue and due date of every advance row,
                ' formatted yyyy-MM-dd and converted with style 102 so the text is read the same
                ' way regardless of the client's locale.
                Dim _DataServidor As String = Busca_DataHora_Servidor(1)

                If Me.X_Agrupar_Adiantamentos.Checked Then

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Adiantamentos."
                    Application.DoEvents()
                    ' In grouped mode ObterInsertAdiantamento supplies the whole INSERT statement
                    ' from the same filter and date.
                    CnBanco.Execute(ObterInsertAdiantamento(Qr_Sql, _DataServidor))

                Else

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Adiantamentos - Entrada."
                    Application.DoEvents()

                    ' Inflows are stored negated and outflows positive, so summing a client's
                    ' advance rows nets them. For example, VL_ENTRADA 500 and VL_SAIDA 200 give
                    ' -500 and +200, for a total of -300. Rows with zero amounts are skipped by
                    ' the "> 0" conditions.
                    CnBanco.Execute("INSERT INTO " & _
                                     "DBO.TMP_FINANCEIRO_CONTAS_ARECEBER(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,                                                              DT_VENCIMENTO,                                                            DS_REFERENTE,              DS_ORIGEM,  NR_DOCUMENTO, NR_PARCELAS, VL_SALDO) " & _
                                    "SELECT 	                      		    " & Codigo_Usuario & " , 0,             1,          CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CONVERT(DATETIME, '" & Format(CDate(_DataServidor), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME, '" & Format(CDate(_DataServidor), "yyyy-MM-dd") & "', 102), 'Adiantamento de Cliente', 'ADT',      '0',           1,           VL_ENTRADA * -1 FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS WHERE (" & Qr_Sql & ") AND VL_ENTRADA > 0")

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Dados de Adiantamentos - Saída."
                    Application.DoEvents()

                    CnBanco.Execute("INSERT INTO " & _
                                     "DBO.TMP_FINANCEIRO_CONTAS_ARECEBER(CD_USUARIO,          CD_LANCAMENTO, NR_PARCELA, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  DT_EMISSAO,                                                              DT_VENCIMENTO,                                                            DS_REFERENTE,              DS_ORIGEM,  NR_DOCUMENTO, NR_PARCELAS, VL_SALDO) " & _
                                    "SELECT 	                      		    " & Codigo_Usuario & " , 0,             1,          CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CONVERT(DATETIME, '" & Format(CDate(_DataServidor), "yyyy-MM-dd") & "', 102), CONVERT(DATETIME, '" & Format(CDate(_DataServidor), "yyyy-MM-dd") & "', 102), 'Adiantamento de Cliente', 'ADT',      '0',           1,           VL_SAIDA FROM DBO.SRE_REL_ENTIDADES_ADIANTAMENTOS WHERE (" & Qr_Sql & ") AND VL_SAIDA > 0")

                End If

            End If

            'Se o Layout for por Convênio, irá deletar todos os lançamentos não pertencentes a convênio
            Select Case cmb_Layout.Text

                Case "Convênios"

                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Lançamentos sem Convênio."
                    Application.DoEvents()

                    ' The cheque, projection and advance inserts do not set
                    ' CD_CONVENIO_LANCAMENTO, so in this layout they are removed along with titles
                    ' that have no convênio.
                    CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_ARECEBER WHERE (CD_CONVENIO_LANCAMENTO IS NULL) AND (CD_USUARIO = " & Codigo_Usuario & ")")
            End Select


            Select Case cmb_Layout.Text

                Case "Conta Gerencial", "Centro de Custo"

                    Dim dt_Custo As New DataSet, _CD_Regime_Apuracao_Custo As Integer
                    ' The cost regime comes from the first row of the branch configuration. With
                    ' no table or no row it stays at 0 and takes the first branch below.
                    dt_Custo = Get_Configuracoes_Filial()
                    If dt_Custo.Tables.Count > 0 Then
                        If dt_Custo.Tables(0).Rows.Count > 0 Then
                            _CD_Regime_Apuracao_Custo = CInt(dt_Custo.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString)
                        End If
                    End If
                    Select Case _CD_Regime_Apuracao_Custo

                        Case 0
                            ' Regime 0 only clears old cost rows, so for these layouts the later
                            ' count on TMP_CUSTOS finds nothing and the report is not printed.
                            CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
                            Exit Select

                        Case 1
                            'Regime de Loja - Se faz um DELETE aqui para apagar qualquer consulta que já foi feita antes, pois não é permitido Quebras de Contas Gerenciais e Centro de Custos
                            ' Ao não fazer o DELETE, a consulta vinda da tela de Cliente, por exemplo, desconsidera as informações da Tela Anterior de Fornecedor
                            CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
                            Exit Select

                        Case 2
                            'Regime de Plataforma - Se faz um DELETE aqui para apagar qualquer consulta que já foi feita antes, pois não é permitido Quebras de Contas Gerenciais e Centro de Custos
                            ' Ao não fazer o DELETE, a consulta vinda da tela de Cliente, por exemplo, desconsidera as informações da Tela Anterior de Fornecedor
                            CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
                            Exit Select

                        Case 3
                            'Regime de Custo por Empresa - Para Cada Empresa Listada com saldo, deverá ser apresentado o VlEntrada de acordo com o NrPercentual configurado para aquele Centro de Custo

                            Qr_Sql = "(CD_LANCAMENTO > 0) AND (VL_SALDO > 0)"

                            If Trim(ed_Empresa.Text) <> "" Then
                                Qr_Sql = Qr_Sql + " AND (CD_EMPRESA = " & Replace(Filtro_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
                            End If

                            If Trim(ed_Filial.Text) <> "" Then
                                Qr_Sql = Qr_Sql + " AND (CD_FILIAL = " & Replace(Filtro_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
                            End If

                            If Trim(txt_Entidade.Text) <> "" Then
                                Qr_Sql = Qr_Sql + " AND (CD_ENTIDADE = " & Replace(Filtro_Codigos(txt_Entidade.Text), ";", " OR CD_ENTIDADE = ") & ")"
                            End If

                            If Trim(txt_Centro_Custo.Text) <> "" Then
                                Qr_Sql = Qr_Sql + " AND (CD_CENTRO_CUSTO = " & Replace(Filtro_Codigos(txt_Centro_Custo.Text), ";", " OR CD_CENTRO_CUSTO = ") & ")"
                            End If

                            If Trim(txt_Conta_Gerencial.Text) <> "" Then
                                Qr_Sql = Qr_Sql + " AND (CD_CONTA_GERENCIAL = " & Replace(Filtro_Codigos(txt_Conta_Gerencial.Text), ";", " OR CD_CONTA_GERENCIAL = ") & ")"
                            End If

                            If IsNumeric(txt_NrDocumento_Inicial.Text) And IsNumeric(txt_NrDocumento_Final.Text) Then
                                Qr_Sql = Qr_Sql + " AND (NR_DOCUMENTO BETWEEN " & Numero_Sql(txt_NrDocumento_Inicial.Text) & " AND " & Numero_Sql(txt_NrDocumento_Final.Text) & ")"
                            End If

                            If Trim(txt_Carteira.Text) <> "" Then
                                Qr_Sql = Qr_Sql + " AND (CD_CARTEIRA = " & Replace(Filtro_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
                            End If

                            'Exclusão de Cheques e/ou Adiantamentos da Tabela Temporária para Evitar que seja Exibido uma Quebra do Contas a Receber
                            frm_Principal.st_Status.Text = "Aguarde... Excluindo Cheques/Adiantamentos Tabela Temporária."
                            Application.DoEvents()
                            CnBanco.Execute("DELETE FROM DBO.TMP_FINANCEIRO_CONTAS_ARECEBER WHERE (DS_ORIGEM = 'CH' OR DS_ORIGEM = 'ADT') AND (CD_USUARIO = " & Codigo_Usuario & ")")

                            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias - Custos."
                            Application.DoEvents()
                            ' Cost rows are rebuilt from scratch for this user, so a regime-3 run
                            ' never mixes with a previous consultation.
                            CnBanco.Execute("DELETE FROM DBO.TMP_CUSTOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

                            ' When X_Custos_Parcelas is false nothing is inserted, and the
                            ' TMP_CUSTOS count below stops the routine before Relatorio.
                            If X_Custos_Parcelas Then

                                frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Custos - Títulos a Receber - Parcelas."
                                Application.DoEvents()
                                ' VL_CUSTO is stored as VL_ENTRADA. The title date clauses are
                                ' reused with the column renamed by plain text replacement, so
                                ' "DT_COMPETENCIA >= ..." becomes "DT_COMPETENCIA_CR >= ...", and
                                ' any other occurrence of that text would be renamed too.
                                CnBanco.Execute("INSERT INTO " & _
                                                 "DBO.TMP_CUSTOS (CD_USUARIO,          CD_LANCAMENTO, CD_ORIGEM,  DS_ORIGEM, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_ENTRADA, VL_PARCELA, VL_SALDO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE) " & _
                                                 "SELECT 	 	         " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ORIGEM, 'CR',       CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO, DS_ENTIDADE, DT_COMPETENCIA, DT_LANCAMENTO, NR_DOCUMENTO, NR_PERCENTUAL, VL_CUSTO  , VL_PARCELA, VL_SALDO, DT_PAGAMENTO, CD_CONTA_GERENCIAL, DS_CONTA_GERENCIAL, DS_CLASSIFICACAO_CENTRO_CUSTO, DS_CLASSIFICACAO, DT_EMISSAO, DT_VENCIMENTO, CD_CONTA_CORRENTE, NR_PARCELAS, NR_PARCELA, DS_OBS, DS_REFERENTE " & _
                                                          "FROM DBO.SRE_CUSTOS_TITULOS_ARECEBER_PARCELAS WHERE (" & Qr_Sql & _Qr_Sql_Datas.Replace("DT_COMPETENCIA", "DT_COMPETENCIA_CR") & ")")

                            End If

                        ' Any other regime value leaves TMP_CUSTOS exactly as it was.
                        Case Else

                            Exit Select

                    End Select

            End Select

            ' Runs only after every insert and deletion, so the anticipation/postponement step
            ' works on the final set of this user's receivable rows.
            Antecipar_Postergar_CR_CP("TMP_FINANCEIRO_CONTAS_ARECEBER")

            Qr_Sql = String.Empty
            Qr_Sql_Cheques = String.Empty

            Loading_Fim(False)

            ' The emptiness check follows the table filled for the chosen layout. Exiting here
            ' skips Relatorio and leaves the status bar on its last progress message.
            Select Case cmb_Layout.Text

                Case "Conta Gerencial", "Centro de Custo"

                    If Not Busca_RecordCount("TMP_CUSTOS", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

                Case Else

                    If Not Busca_RecordCount("TMP_FINANCEIRO_CONTAS_ARECEBER", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            End Select

            ' The report is generated last, once the temp tables hold exactly the rows selected
            ' above.
            Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The failing method's name is appended to the message. Loading_Fim and the "Pronto."
            ' status are not reached on this path.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
