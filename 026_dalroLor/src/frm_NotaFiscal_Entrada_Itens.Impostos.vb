Imports ADODB

Partial Public Class frm_NotaFiscal_Entrada_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the item's taxes from the tax grid of the supplier and product (entries): the entry
    ''' nature when none was chosen yet (X_Buscou_CME False) and, with the tax grid in use, the
    ''' ICMS reduction, ST margin and ICMS rates. Without a grid row the reduction comes from the
    ''' product's registration.
    ''' </summary>
    Private Sub Get_Impostos(ByVal X_Buscou_CME As Boolean)
        Try
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            Ds_Grade_Tributaria = Funcoes.Get_Grade_Tributaria(Me, "", frm_NotaFiscal_Entrada.txt_Fornecedor.Text, txt_Produto.Text, Ds_UF_Entidade, True, 0, 0)

            If Ds_Grade_Tributaria.Tables.Count > 0 AndAlso Ds_Grade_Tributaria.Tables(0).Rows.Count > 0 Then
                Dim Grade As DataRow = Ds_Grade_Tributaria.Tables(0).Rows(0)

                If Not X_Buscou_CME AndAlso IsNumeric(Grade("CD_CME_ENTRADA").ToString) Then
                    txt_CME.Text = Grade("CD_CME_ENTRADA").ToString
                    lbl_CME.Text = Grade("DS_CME_ENTRADA").ToString
                End If

                If X_Usa_Grade_Tributaria Then
                    If CDbl(Grade("NR_PERCENTUAL_RED_ICMS").ToString) > 0 Then
                        txt_PrReducao.Text = Grade("NR_PERCENTUAL_RED_ICMS").ToString
                    Else
                        txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                    End If
                    txt_PrMargem_ST.Text = Grade("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString
                    txt_AliquotaICMS.Text = Grade("AL_ICMS").ToString
                    txt_AliquotaICMS_ST.Text = Grade("AL_ICMS_SUBST").ToString
                Else
                    txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
                End If
            Else
                txt_PrReducao.Text = Funcoes.Validar_Reducao(Me, txt_Produto.Text, txt_PrReducao.Text)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the stock nature typed (active entry nature of the company), shows its name and
    ''' tax situation, enables the accounting account and history when the nature asks for them
    ''' on entries, and reloads the item's taxes. An unknown code keeps the focus in the field.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME.Validating
        Try
            If txt_CME.Text = Variaveis.txt_DescCampo Then Exit Sub

            If Not IsNumeric(txt_CME.Text) Then
                lbl_CME.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Estoque."
            Application.DoEvents()

            Dim Natureza As Recordset = Executar_Consulta("SELECT DS_CME, DS_SITTRIBUTARIA, ISNULL(X_INFORMAR_CONTA_CTB_ENTRADAS, 0) AS X_INFORMAR_CONTA_CTB_ENTRADAS " &
                                                          "FROM DBO.TBL_CME WHERE CD_CME = ? AND X_ATIVO = 1 AND CD_TRANSACAO = 1 AND CD_EMPRESA = ?",
                                                          CLng(txt_CME.Text), Variaveis.Codigo_Empresa)

            If Natureza.EOF Then
                Natureza.Close()
                Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
                Exit Sub
            End If

            lbl_CME.Text = Natureza.Fields("DS_CME").Value
            lbl_CST.Text = "CST: " & If(IsDBNull(Natureza.Fields("DS_SITTRIBUTARIA").Value), "---", Natureza.Fields("DS_SITTRIBUTARIA").Value)
            Dim Informa_Conta As Boolean = CBool(Natureza.Fields("X_INFORMAR_CONTA_CTB_ENTRADAS").Value)
            Natureza.Close()

            lab_Conta_Contabil.Enabled = Informa_Conta
            txt_Conta_Contabil.Enabled = Informa_Conta
            lbl_Conta_Contabil.Enabled = Informa_Conta
            btn_Conta_Contabil.Enabled = Informa_Conta
            lab_Historico.Enabled = Informa_Conta
            txt_Historico.Enabled = Informa_Conta
            lbl_Historico.Enabled = Informa_Conta
            btn_Historico.Enabled = Informa_Conta

            Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            Get_Impostos(True)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
