''' <summary>
''' Checking of the deliveries of the delivery control (frm_ControleEntrega opens it with itself in
''' frmControleEntrega): it lists the items to deliver of the chosen branches, or of one entry, with
''' their quantities, and on closing has the control screen search again.
''' </summary>
Public Class frm_ControleEntregaConferencia

    ''' <summary>
    ''' The screen that opens this one sets this field; FormClosing uses it to refresh that screen
    ''' and allows it to be Nothing or disposed.
    ''' </summary>
    Public frmControleEntrega As frm_ControleEntrega

    Private Sub frm_ControleEntregaConferencia_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The form starts on the session branch and validates it at once, so lbl_Filial shows the
        ' branch name.
        txt_Filial.Text = CStr(Codigo_Filial)
        txt_Filial_Validating(txt_Filial, New System.ComponentModel.CancelEventArgs)
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            Dim frm As New frm_PesqFilial
            ' Before the search opens, the search form gets a reference to this screen and
            ' txt_DescCampo gets the field's current text.
            frm.frmControleEntregaConferenciaCarga = Me
            txt_DescCampo = txt_Filial.Text
            Centra_Pesquisa(frm, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Codigos_Lista turns the field into a list of codes: with none the label is cleared,
            ' and with two or more it reads SELEÇÃO MULTIPLA and nothing is looked up.
            Dim Filiais = Codigos_Lista(txt_Filial.Text)
            If Filiais.Count = 0 Then
                lbl_Filial.Text = ""
            ElseIf Filiais.Count > 1 Then
                lbl_Filial.Text = "SELEÇÃO MULTIPLA"
            Else
                ' Only a single code is checked against the company's branches, and an unknown
                ' code keeps focus in the field.
                Dim Tb_Filial = Executar_Consulta("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = ? AND CD_EMPRESA = ?", Filiais(0), CLng(Codigo_Empresa))
                If Tb_Filial.EOF Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = Tb_Filial.Fields("DS_FILIAL").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                Tb_Filial.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            Dim Filiais = Codigos_Lista(txt_Filial.Text)
            ' At least one branch is required; without one the search stops and the field is
            ' flagged.
            If Filiais.Count = 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()

            ' The branch codes come first among the values, matching the IN markers at the start
            ' of the WHERE; a typed entry code is added last for its own marker.
            Dim Valores As New List(Of Object)(Filiais.Cast(Of Object))
            Dim Sql As String = "SELECT SEL_ENTREGA_ITENS.* FROM SEL_ENTREGA_ITENS JOIN SEL_ENTREGAS ON SEL_ENTREGAS.CD_LANCAMENTO = SEL_ENTREGA_ITENS.CD_LANCAMENTO " &
                                "AND SEL_ENTREGAS.DS_ORIGEM = SEL_ENTREGA_ITENS.DS_ORIGEM WHERE SEL_ENTREGAS.CD_FILIAL IN (" & Marcadores(Filiais.Count) & ")"
            If IsNumeric(txt_Lancamento.Text) Then
                Sql &= " AND SEL_ENTREGAS.CD_LANCAMENTO = ?"
                Valores.Add(CLng(txt_Lancamento.Text))
            End If
            Sql &= " ORDER BY SEL_ENTREGA_ITENS.CD_LANCAMENTO, SEL_ENTREGA_ITENS.CD_ITEM"

            ' Each search replaces the grid's data source with the new result.
            dgv_Pesquisa.DataSource = Tabela_Recordset(Executar_Consulta(Sql, Valores.ToArray()))
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>On closing, the delivery control screen searches again when it has rows.</summary>
    Private Sub frm_ControleEntregaConferencia_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The control screen is refreshed only if it is still open and already lists rows, so
        ' closing this form does not search a screen that was never searched.
        If frmControleEntrega IsNot Nothing AndAlso Not frmControleEntrega.IsDisposed AndAlso frmControleEntrega.dgv_Pesquisa.Rows.Count > 0 Then
            frmControleEntrega.Pesquisar()
        End If
    End Sub

End Class
