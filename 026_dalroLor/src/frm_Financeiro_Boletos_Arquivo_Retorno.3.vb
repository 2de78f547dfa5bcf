' Loads the bank return titles into the grid, totals them in the summary labels, checks each row
' against bank-specific rules and formats the results. Carrega_Grid first reads the agreement
' settings. It then takes rows from the return service object when _servicoRetorno is set, or
' otherwise from a per-user temporary table, using the SQL built by
' RetornarSqlPesquisaFinanceiroBoletosRetorno. Totals come from LINQ over the service list or from
' DataTable.Compute over the loaded table. Formata_Campos runs last, so that each summary label
' holds a number before the monetary ones get two-decimal formatting.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Exportacoes.Retorno
Imports System.Text
Imports System.ComponentModel

Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid and the seven summary labels, then validates each row when the agreement's
    ''' bank number is 0 and its CNAB setting is 1 or 2. The agreement returned by BuscarPorQuery is
    ''' declared Object, so NumeroBanco and CNAB are resolved at run time.
    ''' </summary>
    Private Sub Carrega_Grid()

        Try

            Dim convenio As Object

            frm_Principal.st_Status.Text = "Aguarde... Carregando Títulos."
            ' DoEvents lets the status bar repaint with the wait message before the queries block
            ' the UI thread.
            Application.DoEvents()

            convenio = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaInformacoesConvenio())

            Loading_Inicia(False)

            'VALIDAR CASO SEJA PELO SERVIÇO DE RECEBIMENTO
            'NÃO PEGAR DO BANCO DE DADOS A INFORMAÇÃO JÁ SERÁ PASSADA NO OBJETO
            If Me._servicoRetorno Is Nothing Then

                ' Clear empties every table in the dataset, so the reload starts without rows from
                ' an earlier call.
                Ds_Titulos.Clear()

                ' The bank number decides how ValorPago is selected in the query, and the table
                ' name passed here is the one every later Tables lookup in this method relies on.
                Set_Data_Pesquisa(Me.RetornarSqlPesquisaFinanceiroBoletosRetorno(convenio.NumeroBanco), Ds_Titulos, "DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO", 0)
                Bs_Titulos.DataSource = Ds_Titulos
                Bs_Titulos.DataMember = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").TableName
                nav_Bar.BindingSource = Bs_Titulos
                dgv_Titulos.DataSource = Bs_Titulos
            End If

            Loading_Fim(False)

            If Not Me._servicoRetorno Is Nothing Then

                Dim dtsTitulosRetornoApi As BindingList(Of DadosTituloBaixaRetorno) = New BindingList(Of DadosTituloBaixaRetorno)(Me._servicoRetorno.RetornarTitulos())

                ' On the service path the titles come from the service object rather than the
                ' database, and null entries are dropped before binding and totalling.
                Dim dtsTitulosResultadoFiltrado As List(Of DadosTituloBaixaRetorno) = dtsTitulosRetornoApi _
                                                                            .Where(Function(x) x IsNot Nothing) _
                                                                            .ToList()
                Dim dtsBinding As BindingSource = New BindingSource(dtsTitulosResultadoFiltrado, Nothing)

                ' Moves the binding's current item to the last title in the filtered list.
                dtsBinding.MoveLast()

                dgv_Titulos.DataSource = dtsBinding

                lbl_VlTitulos.Text = dtsTitulosResultadoFiltrado.Sum(Function(x) x.ValorTitulo)
                lbl_NrDocumentos.Text = dtsTitulosResultadoFiltrado.Count
                lbl_VlSaldo_Receber.Text = dtsTitulosResultadoFiltrado.Sum(Function(y) y.ValorSaldo)
                lbl_VlGerar.Text = dtsTitulosResultadoFiltrado.Sum(Function(y) y.ValorPago)
                lbl_NrBaixados.Text = dtsTitulosResultadoFiltrado.Where(Function(x) x.Baixado).Count()
                ' The located and not-located counts split the same list: with 10 titles of which
                ' 7 are located, the labels show 7 and 3, which always add up to the document
                ' count.
                lbl_NrLocalizados.Text = dtsTitulosResultadoFiltrado.Where(Function(x) x.Localizado).Count()
                lbl_NrNaoLocalizados.Text = dtsTitulosResultadoFiltrado.Where(Function(x) Not x.Localizado).Count()

            Else

                If dgv_Titulos.RowCount > 0 Then

                    ' Each Compute call filters on the current user's code, as the WHERE clause of
                    ' the load query does. The 'Sim' and 'Não' texts compared below are the
                    ' outputs of that query's CASE expressions.
                    lbl_VlTitulos.Text = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").Compute("SUM(ValorTitulo)", "CodigoUsuario = " & Variaveis.Codigo_Usuario)
                    lbl_NrDocumentos.Text = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").Compute("COUNT(NumeroDocumento)", "CodigoUsuario = " & Variaveis.Codigo_Usuario)
                    lbl_VlGerar.Text = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").Compute("SUM(ValorPago)", "CodigoUsuario = " & Variaveis.Codigo_Usuario)
                    lbl_VlSaldo_Receber.Text = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").Compute("SUM(ValorSaldo)", "CodigoUsuario = " & Variaveis.Codigo_Usuario)
                    lbl_NrBaixados.Text = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").Compute("COUNT(DescricaoBaixado)", "CodigoUsuario = " & Variaveis.Codigo_Usuario & " AND DescricaoBaixado = 'Sim'")
                    lbl_NrLocalizados.Text = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").Compute("COUNT(DescricaoLocalizado)", "CodigoUsuario = " & Variaveis.Codigo_Usuario & " AND DescricaoLocalizado = 'Sim'")
                    lbl_NrNaoLocalizados.Text = Ds_Titulos.Tables("DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO").Compute("COUNT(DescricaoLocalizado)", "CodigoUsuario = " & Variaveis.Codigo_Usuario & " AND DescricaoLocalizado = 'Não'")

                Else

                    ' An empty grid gets zeros instead of Compute results.
                    lbl_VlTitulos.Text = 0
                    lbl_VlGerar.Text = 0
                    lbl_NrDocumentos.Text = 0
                    lbl_VlSaldo_Receber.Text = 0
                    lbl_NrBaixados.Text = 0
                    lbl_NrLocalizados.Text = 0
                    lbl_NrNaoLocalizados.Text = 0

                End If

            End If

            ' Rows are checked one by one after the totals are set, so a validation message for a
            ' row appears with the grid already filled.
            If dgv_Titulos.RowCount > 0 Then

                For i As Long = 0 To dgv_Titulos.RowCount - 1

                    Dim Ds_Aux_BB As String

                    Ds_Aux_BB = dgv_Titulos.Rows(i).Cells("DS_IDENTIFICACAO_OCORRENCIA").Value
                    Dim Motivo As String = dgv_Titulos.Rows(i).Cells("DS_MOTIVO_OCORRENCIA_HUM").Value

                    Dim repositorio As New RepositorioBase

                    Dim Convenio_Str As String = lbl_Convenio.Text

                    ' Pegar apenas números para execução do script ABAIXO

                    Ds_Aux_BB = String.Concat(Of Char)(If(Ds_Aux_BB, String.Empty).Where(Function(c) "0123456789".Contains(c)))
                    ' This line and the one before keep only the digits of the occurrence
                    ' identifier and the first reason, reading Nothing as an empty string. For
                    ' example, "A-06" becomes "06" and a null cell becomes "".
                    Motivo = String.Concat(Of Char)(If(Motivo, String.Empty).Where(Function(c) "0123456789".Contains(c)))

                    ' *************************************************************************************************************************

                    'Se o Parâmetro NUMERO_BANCO da Tabela Ta_Convenios(Devendo Variar de Convenio para Convenio) for Igual a Zero...
                    If convenio.NumeroBanco = 0 Then

                        'Se a Versão do Convenio da tabela TA_Convenios

                        If convenio.CNAB = 1 Then

                            'Chamando a função "ValidarBancoDoBrasil", que irá disparar mensagem se houver erro de validação

                            ValidarBancoDoBrasilCnab400(i, Motivo, Ds_Aux_BB)

                        ElseIf convenio.CNAB = 2 Then

                            ' CNAB 2 validation receives only the row index. A CNAB value other
                            ' than 1 or 2, or a bank number other than 0, skips validation for the
                            ' row.
                            ValidarBancoDoBrasilCnab240(i)

                        End If

                    End If

                    ' *************************************************************************************************************************

                Next i

            End If

            ' Shown once per load, after every row has been checked, whenever the label reads
            ' exactly "Sim".
            If lbl_Boleto_Agrupado.Text = "Sim" Then

                MsgBox("EXISTEM TÍTULOS AGRUPADOS NO ARQUIVO RETORNO!" + vbCrLf + "OS TÍTULOS AGRUPADOS NÃO SERÃO BAIXADOS.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            End If

            ' Formatting runs after the totals, so empty or non-numeric results are replaced by 0
            ' first.
            Formata_Campos()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure is reported through Trata_Erros with the method name. The status bar
            ' then keeps its last wait message, since "Pronto." is only set on success.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the SELECT over the temporary return table. It aliases each column to the names that
    ''' the Compute expressions in Carrega_Grid filter and sum on, and restricts rows to the current
    ''' user's code.
    ''' </summary>
    Private Function RetornarSqlPesquisaFinanceiroBoletosRetorno(numeroBanco As Integer) As String

        Dim sql As StringBuilder = New StringBuilder()

        sql.AppendLine("SELECT CD_RETORNO AS CodigoRetorno, ")
        sql.AppendLine("       CD_CLIENTE AS CodigoCliente, ")
        sql.AppendLine("       DS_CLIENTE AS NomeCliente, ")
        sql.AppendLine("       CD_USUARIO AS CodigoUsuario, ")
        sql.AppendLine("       CD_RETORNO_BANCO AS CodigoRetornoBanco, ")
        sql.AppendLine("       DS_IDENTIFICACAO_OCORRENCIA AS DescricaoIdentificacaoOcorrencia, ")
        sql.AppendLine("       DS_IDENTIFICACAO_TITULO AS DescricaoIdentificacaoTitulo, ")
        sql.AppendLine("       DT_VENCIMENTO AS DescricaoDataVencimento, ")
        sql.AppendLine("       DT_CREDITO AS DescricaoDataCredito, ")
        sql.AppendLine("       NR_DOCUMENTO AS NumeroDocumento, ")
        sql.AppendLine("       NR_NOSSO_NUMERO AS NossoNumero, ")
        sql.AppendLine("       VL_TITULO AS ValorTitulo, ")

        ' For bank number 5 the paid value is derived instead of read: a title of 100.00 with a
        ' 5.00 discount and 2.00 interest gives 97.00. Any other bank number reads VL_PAGO as
        ' stored.
        If numeroBanco = 5 Then
            sql.AppendLine("(VL_TITULO - VL_DESCONTO + VL_JURO) AS ValorPago, ")
        Else
            sql.AppendLine("VL_PAGO AS ValorPago, ")
        End If

        sql.AppendLine("       VL_DESPESAS AS ValorDespesas, ")
        sql.AppendLine("       VL_PARCELA_ORIGINAL_TITULO_AGRUPADO AS ValorParcelaOriginalTituloAgrupado, ")
        sql.AppendLine("       DS_MOTIVO_OCORRENCIA_HUM AS DescricaoPrimeiroMotivoOcorrencia, ")
        sql.AppendLine("       DS_MOTIVO_OCORRENCIA_DOIS AS DescricaoSegundoMotivoOcorrencia, ")
        sql.AppendLine("       DS_MOTIVO_OCORRENCIA_TRES AS DescricaoTerceiroMotivoOcorrencia, ")
        sql.AppendLine("       DS_MOTIVO_OCORRENCIA_QUATRO AS DescricaoQuartoMotivoOcorrencia, ")
        sql.AppendLine("       DS_MOTIVO_OCORRENCIA_CINCO AS DescricaoQuintoMotivoOcorrencia, ")
        sql.AppendLine("       CD_LANCAMENTO AS CodigoLancamento, ")
        sql.AppendLine("       CD_NOTA_FATURAMENTO AS CodigoNotaFaturamento, ")
        sql.AppendLine("       NR_PARCELA AS NumeroParcela, ")
        sql.AppendLine("       VL_DESCONTO AS ValorDesconto, ")
        sql.AppendLine("       VL_JURO AS ValorJuros, ")
        sql.AppendLine("       VL_SALDO AS ValorSaldo, ")
        sql.AppendLine("       X_DESCONTADO AS Descontado, ")
        sql.AppendLine("       X_BOLETO_AGRUPADO AS BoletoAgrupado, ")
        ' An X_BAIXADO or X_LOCALIZADO value of 0 becomes 'Não', and any other value falls to the
        ' ELSE branch and becomes 'Sim'. Carrega_Grid counts rows by these exact texts.
        sql.AppendLine("       CASE X_BAIXADO")
        sql.AppendLine("            WHEN 0")
        sql.AppendLine("                THEN 'Não'")
        sql.AppendLine("            ELSE 'Sim'")
        sql.AppendLine("       END AS DescricaoBaixado,")
        sql.AppendLine("       CASE X_LOCALIZADO")
        sql.AppendLine("            WHEN 0")
        sql.AppendLine("                THEN 'Não'")
        sql.AppendLine("            ELSE 'Sim'")
        sql.AppendLine("       END AS DescricaoLocalizado")
        sql.AppendLine("FROM   DBO.SRE_TMP_FINANCEIRO_BOLETOS_RETORNO ")
        ' The user code is concatenated into the text, so the method returns one plain SQL string
        ' with no parameters.
        sql.AppendLine(String.Format("WHERE  CD_USUARIO = {0} ", Variaveis.Codigo_Usuario))

        Return sql.ToString()

    End Function

    ''' <summary>
    ''' Resets any summary label whose text is not numeric to 0, then applies the Standard named
    ''' format to the three monetary labels. The four count labels are only checked, not
    ''' reformatted.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            'V a l o r e s
            If IsNumeric(lbl_VlTitulos.Text) = False Then
                lbl_VlTitulos.Text = 0
            End If

            If IsNumeric(lbl_VlGerar.Text) = False Then
                lbl_VlGerar.Text = 0
            End If

            'D o c u m e n t o s
            If IsNumeric(lbl_NrDocumentos.Text) = False Then
                lbl_NrDocumentos.Text = 0
            End If

            'S a l d o   a   R e c e b e r
            If IsNumeric(lbl_VlSaldo_Receber.Text) = False Then
                lbl_VlSaldo_Receber.Text = 0
            End If

            'B a i x a d o s
            If IsNumeric(lbl_NrBaixados.Text) = False Then
                lbl_NrBaixados.Text = 0
            End If

            'L o c a l i z a d o s
            If IsNumeric(lbl_NrLocalizados.Text) = False Then
                lbl_NrLocalizados.Text = 0
            End If

            'N ã o   L o c a l i z a d o s
            If IsNumeric(lbl_NrNaoLocalizados.Text) = False Then
                lbl_NrNaoLocalizados.Text = 0
            End If

            'Definindo Format

            lbl_VlTitulos.Text = Format(lbl_VlTitulos.Text, "Standard")
            ' Like the line before, this uses the Standard named format, which follows the current
            ' culture with thousand separators and two decimals: 1234.5 shows as 1,234.50 under an
            ' English culture.
            lbl_VlGerar.Text = Format(lbl_VlGerar.Text, "Standard")
            lbl_VlSaldo_Receber.Text = Format(lbl_VlSaldo_Receber.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

End Class
