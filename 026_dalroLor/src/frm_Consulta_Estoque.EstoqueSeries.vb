Imports System.Reflection

Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Serial numbers in stock: the user's serial list is rebuilt from every entry and exit
    ''' (Gera_Dados_Numeros_Series), the ones that left are dropped, as the serial stock report of
    ''' frm_Rel_Materiais does, and the rest (SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE) are shown
    ''' for the company, branch and product typed.
    ''' </summary>
    Private Sub Get_Estoque_Series()
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            Call Loading_Inicia(False)

            Call Procedures.Gera_Dados_Numeros_Series()

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Séries."
            Application.DoEvents()

            Executar_Consulta("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE CD_USUARIO = ? AND X_SAIU = 1", CLng(Codigo_Usuario))

            Dim filtro As String = "(CD_USUARIO = " & CLng(Codigo_Usuario) & ")"
            If IsNumeric(txt_Empresa.Text) Then filtro &= " AND (CD_EMPRESA = " & CLng(txt_Empresa.Text) & ")"
            If IsNumeric(txt_Filial.Text) Then filtro &= " AND (CD_FILIAL = " & CLng(txt_Filial.Text) & ")"
            If IsNumeric(txt_Produto.Text) Then filtro &= " AND (CD_MATERIAL = " & CLng(txt_Produto.Text) & ")"

            Ds_Estoque_Series.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE WHERE " & filtro & " ORDER BY CD_FILIAL, CD_MATERIAL, DS_NR_SERIE",
                                   Ds_Estoque_Series, "SRE_TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE", 0)

            Bs_Estoque_Series.DataSource = Ds_Estoque_Series
            Bs_Estoque_Series.DataMember = Ds_Estoque_Series.Tables(0).TableName
            nav_Bar.BindingSource = Bs_Estoque_Series
            dgv_Series.DataSource = Bs_Estoque_Series

            Call Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
