Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills Al_INSS, Al_IRRF, Al_CSLL and Al_ISS for one contracted service, as
    ''' frm_Contratos_Gestao_Gerar_Nota_Fiscal does: the CME flags decide which withholdings apply,
    ''' the company rates (TBL_IMPOSTOS) may be replaced by the service's own INSS/IRRF rates above
    ''' zero, and ISS comes from Get_Aliquota_ISS for the entity.
    ''' </summary>
    Private Sub Get_Aliquota_Impostos(ByVal Cod_Entidade As String, ByVal Cod_Servico As String, ByVal Cod_CME As String)
        Al_INSS = "0"
        Al_IRRF = "0"
        Al_CSLL = "0"

        If IsNumeric(Cod_CME) Then
            Dim xInss As Boolean = False, xCsll As Boolean = False, xIrrf As Boolean = False

            Dim tbCme As ADODB.Recordset = Executar_Consulta("SELECT X_INSS, X_CSLL, X_IRRF FROM DBO.TBL_CME WHERE CD_CME = ?", CInt(Cod_CME))
            If Not tbCme.EOF Then
                xInss = CBool(If(IsDBNull(tbCme.Fields("X_INSS").Value), False, tbCme.Fields("X_INSS").Value))
                xCsll = CBool(If(IsDBNull(tbCme.Fields("X_CSLL").Value), False, tbCme.Fields("X_CSLL").Value))
                xIrrf = CBool(If(IsDBNull(tbCme.Fields("X_IRRF").Value), False, tbCme.Fields("X_IRRF").Value))
            End If
            tbCme.Close()

            Dim tbImpostos As ADODB.Recordset = Executar_Consulta("SELECT PR_INSS_SERVICO, PR_IRRF_SERVICO, PR_CSSL_SERVICO FROM DBO.TBL_IMPOSTOS WHERE CD_EMPRESA = ?", CInt(Codigo_Empresa))
            If Not tbImpostos.EOF Then
                Dim servico As DataSet = Get_Configuracoes_Materiais_Servicos(Cod_Servico)
                Dim linha As DataRow = If(servico IsNot Nothing AndAlso servico.Tables.Count > 0 AndAlso servico.Tables(0).Rows.Count > 0, servico.Tables(0).Rows(0), Nothing)

                If xInss Then
                    Al_INSS = tbImpostos.Fields("PR_INSS_SERVICO").Value.ToString()
                    If linha IsNot Nothing AndAlso Val(linha("PR_INSS").ToString()) > 0 Then Al_INSS = linha("PR_INSS").ToString()
                End If
                If xIrrf Then
                    Al_IRRF = tbImpostos.Fields("PR_IRRF_SERVICO").Value.ToString()
                    If linha IsNot Nothing AndAlso Val(linha("PR_IRRF").ToString()) > 0 Then Al_IRRF = linha("PR_IRRF").ToString()
                End If
                ' CSLL has no service-level rate.
                If xCsll Then Al_CSLL = tbImpostos.Fields("PR_CSSL_SERVICO").Value.ToString()
            End If
            tbImpostos.Close()

            If Al_INSS = "" Then Al_INSS = "0"
            If Al_IRRF = "" Then Al_IRRF = "0"
            If Al_CSLL = "" Then Al_CSLL = "0"
        End If

        ' Get_Aliquota_ISS writes the rate into the Text of the control it is given.
        Dim portador As New Control
        Call Get_Aliquota_ISS(portador, Cod_Servico, Cod_Entidade, "")
        Al_ISS = If(portador.Text <> "", portador.Text, "0")
    End Sub

    ''' <summary>Opens the works (obras) register on the code typed, as the other contract screens do.</summary>
    Private Sub lkb_Obra_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Obra.Text) Then Codigo_Pesquisado = CLng(txt_Obra.Text)
        CentraMDIFilho(frm_Principal, frm_Obras, 0)
    End Sub

End Class
