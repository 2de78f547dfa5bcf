' Runs the routines of the form whose records live in TBL_ORCAMENTOS: it resets the form for a new
' record, makes its numeric text boxes parseable and formats them, checks for a products value,
' looks up service withholding tax rates and reloads the totals from the database. Novo and
' Carrega_Totais_NF both end by calling Formata_Campos, so any box they fill is first coerced to a
' number and then shown with fixed decimals. The routines share the form's ADO recordsets, the
' CnBanco connection and rate fields outside the methods. Each reports progress in frm_Principal's
' status bar.
Imports System.Text

Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

#Region "Rotinas do Sistema"

    ''' <summary>
    ''' Resets the form for a new record. Comando 0 is the user-driven path: it does nothing while
    ''' btn_Novo is disabled, and while btn_Editar is disabled it first offers to save through
    ''' Gravar(0). Comando 2 closes TbOrcamentos if it is open. Other values skip both checks and go
    ''' straight to the reset steps.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' DoEvents lets the status text repaint before the slower steps below run.
            System.Windows.Forms.Application.DoEvents()

            ' Cleared so the flag from the previous record is not carried into the new one.
            X_Autorizou_Credito = False

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Return
                ' The save prompt appears only while btn_Editar is disabled; answering No
                ' continues the reset without saving.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?",
                         MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                         My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If

            End If
            If Comando = 2 Then
                ' State 1 is ADO's adStateOpen; closing a recordset that is already closed would
                ' raise an error, hence the check.
                If TbOrcamentos.State = 1 Then TbOrcamentos.Close()
            End If

            ExibirEnderecoEntrega()

            ' Formata_Campos runs after Type_Cast, so whatever Type_Cast leaves in the numeric
            ' boxes is coerced to 0 or formatted before Controla_Botoes(1) sets the buttons.
            Call Type_Cast(Me)
            Call Formata_Campos()

            Call Controla_Botoes(1)

            ' The currency load runs only when VerificarIntegracaoTalroLix returns True.
            If VerificarIntegracaoTalroLix() Then
                Call CarregarMoedaTalroLix()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Any failure goes to Trata_Erros with this method's name, and the status text keeps
            ' its "Aguarde..." message.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two passes: non-numeric text, including empty text, is replaced with 0, and then
    ''' every box is reformatted. The order must stay: CDbl below throws on non-numeric text, so a
    ''' box added to the second pass also needs a guard in the first.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(txt_VlFrete_NF.Text) = False Then txt_VlFrete_NF.Text = 0
            If IsNumeric(txtValorFreteFOB.Text) = False Then txtValorFreteFOB.Text = 0
            If IsNumeric(ed_NrItens.Text) = False Then ed_NrItens.Text = 0
            If IsNumeric(ed_VlICMS.Text) = False Then ed_VlICMS.Text = 0
            If IsNumeric(ed_VlIPI.Text) = False Then ed_VlIPI.Text = 0
            If IsNumeric(ed_VlProdutos.Text) = False Then ed_VlProdutos.Text = 0
            If IsNumeric(ed_VlTotal.Text) = False Then ed_VlTotal.Text = 0
            If IsNumeric(ed_VlTotal_Desconto.Text) = False Then ed_VlTotal_Desconto.Text = 0
            If IsNumeric(txt_VlDesconto.Text) = False Then txt_VlDesconto.Text = 0
            If IsNumeric(txt_PrDesconto.Text) = False Then txt_PrDesconto.Text = 0
            If IsNumeric(txt_VlOutras.Text) = False Then txt_VlOutras.Text = 0
            If IsNumeric(ed_VlICMS_Subst.Text) = False Then ed_VlICMS_Subst.Text = 0
            If IsNumeric(txt_VlCotacao.Text) = False Then txt_VlCotacao.Text = 0
            If IsNumeric(txt_NrPeso_Bruto.Text) = False Then txt_NrPeso_Bruto.Text = 0
            If IsNumeric(txt_NrPeso_Liquido.Text) = False Then txt_NrPeso_Liquido.Text = 0
            If IsNumeric(txt_NrVolumes.Text) = False Then txt_NrVolumes.Text = 0
            If IsNumeric(ed_VlFcpSt.Text) = False Then ed_VlFcpSt.Text = 0
            ' PrMaximoDescontoUsuario is a variable, not a text box; it is only reset to 0 here
            ' and is not formatted.
            If IsNumeric(PrMaximoDescontoUsuario) = False Then PrMaximoDescontoUsuario = 0

            If IsNumeric(ed_ValorBaseImpostoSeletivo.Text) = False Then ed_ValorBaseImpostoSeletivo.Text = 0
            If IsNumeric(ed_ValorImpostoSeletivo.Text) = False Then ed_ValorImpostoSeletivo.Text = 0

            If IsNumeric(ed_ValorBaseIbsCbs.Text) = False Then ed_ValorBaseIbsCbs.Text = 0
            If IsNumeric(ed_ValorIbsMunicipal.Text) = False Then ed_ValorIbsMunicipal.Text = 0
            If IsNumeric(ed_ValorIbsEstadual.Text) = False Then ed_ValorIbsEstadual.Text = 0
            If IsNumeric(ed_ValorCbs.Text) = False Then ed_ValorCbs.Text = 0

            ' The exchange rate keeps four decimals, the weights three, and the rest use
            ' "Standard" (two decimals with group separators). For example, 2.5 becomes 2.5000 as
            ' a rate and 2.500 as a weight. Separators follow the current culture.
            txt_VlCotacao.Text = Format(CDbl(txt_VlCotacao.Text), "#,####0.0000")
            txt_VlFrete_NF.Text = Format(txt_VlFrete_NF.Text, "Standard")
            txtValorFreteFOB.Text = Format(txtValorFreteFOB.Text, "Standard")
            ed_VlICMS.Text = Format(ed_VlICMS.Text, "Standard")
            ed_VlIPI.Text = Format(ed_VlIPI.Text, "Standard")
            ed_VlProdutos.Text = Format(ed_VlProdutos.Text, "Standard")
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            ed_VlTotal_Desconto.Text = Format(ed_VlTotal_Desconto.Text, "Standard")
            txt_VlDesconto.Text = Format(txt_VlDesconto.Text, "Standard")
            txt_PrDesconto.Text = Format(txt_PrDesconto.Text, "Standard")
            txt_VlOutras.Text = Format(txt_VlOutras.Text, "Standard")
            ed_VlICMS_Subst.Text = Format(ed_VlICMS_Subst.Text, "Standard")
            txt_NrPeso_Bruto.Text = Format(CDbl(txt_NrPeso_Bruto.Text), "#,###0.000")
            txt_NrPeso_Liquido.Text = Format(CDbl(txt_NrPeso_Liquido.Text), "#,###0.000")
            txt_NrVolumes.Text = Format(CDbl(txt_NrVolumes.Text), "Standard")
            ed_VlFcpSt.Text = Format(ed_VlFcpSt.Text, "Standard")
            ed_ValorBaseImpostoSeletivo.Text = Format(ed_ValorBaseImpostoSeletivo.Text, "Standard")
            ed_ValorImpostoSeletivo.Text = Format(ed_ValorImpostoSeletivo.Text, "Standard")

            ed_ValorBaseIbsCbs.Text = Format(ed_ValorBaseIbsCbs.Text, "Standard")
            ed_ValorIbsMunicipal.Text = Format(ed_ValorIbsMunicipal.Text, "Standard")
            ed_ValorIbsEstadual.Text = Format(ed_ValorIbsEstadual.Text, "Standard")
            ed_ValorCbs.Text = Format(ed_ValorCbs.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the products total is zero or negative, meaning no product value has been
    ''' added. The text is compared with 0 by late-bound conversion; if that throws, the error is
    ''' reported and the function returns False, its default value.
    ''' </summary>
    Private Function Verifica_Itens() As Boolean
        Try
            If ed_VlProdutos.Text <= 0 Then
                Verifica_Itens = True
            Else
                Verifica_Itens = False
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Sets Aliquota_INSS, Aliquota_IRRF and Aliquota_CSLL for a CME code and a service. The CME
    ''' row decides which of the three taxes apply, and the company's TBL_IMPOSTOS row gives the
    ''' default rates. For INSS and IRRF, a positive rate from the service configuration replaces
    ''' the default. A missing CME row or company row leaves all three at 0.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos(ByVal Cd_CME As String,
                                      ByVal Cd_Servico As String)
        Dim Sql As String
        Dim X_INSS As Boolean = False
        Dim X_IRRF As Boolean = False
        Dim X_CSLL As Boolean = False

        ' INSS, IRRF and CSLL start at 0, so if a lookup throws they stay at 0.
        Aliquota_INSS = 0
        Aliquota_IRRF = 0
        Aliquota_CSLL = 0


        Try
            Dim TbUserImpostos As New ADODB.Recordset
            With TbUserImpostos
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' Single quotes in the code are doubled so the SQL string literal stays closed.
                Sql = "SELECT X_CSLL, X_INSS, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = '" & Replace(Cd_CME, "'", "''") & "'"

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                     0,
                                     TbUserImpostos,
                                     Sql)

                Sql = String.Empty

                ' Without a CME row every flag is False, so all three rates end at 0 below.
                If .RecordCount > 0 Then
                    X_INSS = .Fields("X_INSS").Value
                    X_CSLL = .Fields("X_CSLL").Value
                    X_IRRF = .Fields("X_IRRF").Value
                Else
                    X_INSS = False
                    X_IRRF = False
                    X_CSLL = False
                End If

                .Close()
            End With
            TbUserImpostos = Nothing

            Dim TbConfiguracoes As New ADODB.Recordset

            With TbConfiguracoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClientBatch

                ' Codigo_Empresa is inserted without quotes, so it must hold a numeric code.
                Sql = "SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                     0,
                                     TbConfiguracoes,
                                     Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then

                    Dim Dt As New DataSet
                    ' The service configuration is read only when the company row exists.
                    Dt = Get_Configuracoes_Materiais_Servicos(Cd_Servico)

                    If X_INSS = False Then
                        Aliquota_INSS = 0
                    Else
                        Aliquota_INSS = .Fields("PR_INSS_SERVICO").Value
                        ' Example: a company PR_INSS_SERVICO of 11 with a service PR_INSS of 3.5
                        ' gives 3.5, while a service rate of 0 keeps 11. The If operator evaluates
                        ' only the chosen branch, so Rows(0) is not read when there are no rows,
                        ' and AndAlso skips the row check when no table came back.
                        If Dt.Tables.Count > 0 AndAlso If(Dt.Tables(0).Rows.Count > 0, CDbl(Dt.Tables(0).Rows(0)!PR_INSS.ToString), 0) > 0 Then
                            Aliquota_INSS = Dt.Tables(0).Rows(0)!PR_INSS.ToString()
                        End If
                    End If

                    If X_IRRF = False Then
                        Aliquota_IRRF = 0
                    Else
                        Aliquota_IRRF = .Fields("PR_IRRF_SERVICO").Value
                        If Dt.Tables.Count > 0 AndAlso If(Dt.Tables(0).Rows.Count > 0, CDbl(Dt.Tables(0).Rows(0)!PR_IRRF.ToString), 0) > 0 Then
                            Aliquota_IRRF = Dt.Tables(0).Rows(0)!PR_IRRF.ToString()
                        End If
                    End If

                    If X_CSLL = False Then
                        Aliquota_CSLL = 0
                    Else
                        ' CSLL has no service override; when its CME flag is set it takes the
                        ' company rate.
                        Aliquota_CSLL = .Fields("PR_CSSL_SERVICO").Value
                    End If

                Else
                    Aliquota_CSLL = 0
                    Aliquota_INSS = 0
                    Aliquota_IRRF = 0
                End If

                .Close()
            End With
            TbConfiguracoes = Nothing


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the total boxes by summing TBL_ORCAMENTOS columns for the code in lbl_Cod, then
    ''' formats them. lbl_Cod.Text is inserted directly into the SQL, so it must hold a numeric
    ''' code.
    ''' </summary>
    Private Sub Carrega_Totais_NF()
        Try
            Dim Sql As New StringBuilder
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais da Nota Fiscal."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia(False)

            With TbOrcamentos_Total
                ' The form-level recordset is reused, so it is closed here before Abrir_RecordSet
                ' reopens it with the new query.
                If .State = 1 Then .Close()
            End With

            ' An aggregate with no GROUP BY returns one row even when no record matches, and
            ' ISNULL turns the empty sums into 0, so the field reads below find a row with zero
            ' values.
            Sql.AppendLine("SELECT ISNULL(SUM(TBL_ORCAMENTOS.NR_ITENS),0) AS NR_ITENS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_ICMS_SUBST),0) AS VL_ICMS_SUBST")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_MATERIAIS),0) AS VL_MATERIAIS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_SERVICOS),0) AS VL_SERVICOS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_IPI),0) AS VL_IPI")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_FRETE),0) AS VL_FRETE")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_OUTRAS),0) AS VL_OUTRAS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_ICMS),0) AS VL_ICMS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_DESCONTO_ITENS),0) AS VL_DESCONTO_ITENS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_DESCONTO),0) AS VL_DESCONTO")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_FCP_ST),0) AS VL_FCP_ST")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_TOTAL),0) AS VL_TOTAL")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_DESCONTO_SERVICOS),0) AS VL_DESCONTO_SERVICOS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_BASE_IMPOSTO_SELETIVO),0) AS VL_BASE_IMPOSTO_SELETIVO")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_IMPOSTO_SELETIVO),0) AS VL_IMPOSTO_SELETIVO")

            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_BASE_CBS),0) AS VL_BASE_CBS")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_IBS_MUNICIPAL),0) AS VL_IBS_MUNICIPAL")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_IBS_ESTADUAL),0) AS VL_IBS_ESTADUAL")
            Sql.AppendLine(vbTab & " , ISNULL(SUM(TBL_ORCAMENTOS.VL_CBS),0) AS VL_CBS")
            Sql.AppendLine("FROM DBO.TBL_ORCAMENTOS ")
            Sql.AppendLine(String.Format("WHERE (TBL_ORCAMENTOS.CD_ORCAMENTO = {0})", lbl_Cod.Text))




            Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                 0,
                                 TbOrcamentos_Total,
                                 Sql.ToString)

            With TbOrcamentos_Total
                ' Requery runs the query again so the sums include data written since the
                ' recordset was opened.
                .Requery(-1)

                ' ADO field lookups ignore case, so "Vl_ICMS" matches VL_ICMS. Vl_Desconto_Itens
                ' is a field outside this method, and it receives the item discount alone.
                Vl_Desconto_Itens = .Fields("VL_DESCONTO_ITENS").Value
                ed_VlICMS.Text = .Fields("Vl_ICMS").Value
                ed_VlIPI.Text = .Fields("Vl_IPI").Value
                ed_VlProdutos.Text = .Fields("VL_MATERIAIS").Value
                ed_VlServicos.Text = .Fields("VL_SERVICOS").Value
                ' The discount box shows item and service discounts together; for example, 10 +
                ' 5.5 = 15.5.
                ed_VlTotal_Desconto.Text = CDbl(.Fields("VL_DESCONTO_ITENS").Value) + CDbl(.Fields("VL_DESCONTO_SERVICOS").Value)
                ed_VlTotal.Text = TbOrcamentos_Total.Fields("VL_TOTAL").Value
                ed_NrItens.Text = .Fields("NR_ITENS").Value
                ed_VlICMS_Subst.Text = .Fields("VL_ICMS_SUBST").Value

                Dim vl_imposto_seletivo As Object = .Fields("VL_IMPOSTO_SELETIVO").Value
                Dim vl_base_ibs_municipal As Object = .Fields("VL_IBS_MUNICIPAL").Value
                Dim vl_base_ibs_estadual As Object = .Fields("VL_IBS_ESTADUAL").Value
                Dim vl_base_cbs As Object = .Fields("VL_CBS").Value

                ed_ValorBaseImpostoSeletivo.Text = .Fields("VL_BASE_IMPOSTO_SELETIVO").Value
                ed_ValorBaseIbsCbs.Text = .Fields("VL_BASE_CBS").Value
                ed_ValorImpostoSeletivo.Text = vl_imposto_seletivo
                ed_ValorIbsMunicipal.Text = vl_base_ibs_municipal
                ed_ValorIbsEstadual.Text = vl_base_ibs_estadual
                ed_ValorCbs.Text = vl_base_cbs

                ' FCP ST is summed from TBL_ORCAMENTOS_ITENS for the same code instead of being
                ' read from the header sums above.
                ed_VlFcpSt.Text = retornarValorConsulta(Of Double)($"SELECT ISNULL(SUM(TBL_ORCAMENTOS_ITENS.VL_FCP_ST),0) FROM DBO.TBL_ORCAMENTOS_ITENS WHERE (TBL_ORCAMENTOS_ITENS.CD_ORCAMENTO = {lbl_Cod.Text})", 0, False)

            End With

            ' The recordset returns unformatted values, so Formata_Campos is called last to apply
            ' the display formats.
            Call Formata_Campos()
            Call Loading_Fim(False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
