Imports System.Reflection

''' <summary>
''' Search of the delivery addresses of an entity (SEL_ENTIDADES_ENDERECO_ENTREGA). The entity is
''' the one typed on the screen that opened the search (frm_Nome, frm_Chamou or the main window's
''' active screen): its customer, entity or supplier box. The row chosen (double click, Enter or
''' Selecionar) gives its item as Codigo_Pesquisado and Variaveis.ItemEnderecoEntrega; closing
''' without a choice leaves them empty.
''' </summary>
Public Class frm_PesqEntidades_Endereco_Entrega
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Selecionar As New ToolStripButton With {.Name = "btn_Selecionar", .Text = "Selecionar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend lbl_Entidade As New Label With {.Name = "lbl_Entidade", .AutoSize = True}
    Friend WithEvents dgv_Pesquisa As DataGridView

    Public Sub New()
        Me.Name = "frm_PesqEntidades_Endereco_Entrega"
        Me.Text = "Pesquisa de Endereços de Entrega"
        Me.ClientSize = New Size(820, 380)
        Me.KeyPreview = True
        dgv_Pesquisa = Grade(Me, "dgv_Pesquisa")
        Dim Campos = Painel_Campos(Me, 40)
        Linha_Tela(Campos, "Entidade", lbl_Entidade)
        Barra_Botoes(Me, btn_Selecionar, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The entity code typed on the calling screen; 0 when none is found.</summary>
    Private Function Entidade_Chamador() As Long
        ' Centra_Pesquisa clears frm_Chamou, so a screen that named itself there (frm_NotaFiscal_Entrada,
        ' frm_Outras_Notas, frm_Notas_Faturamento) is found as the main window's active screen.
        Dim Chamadores = From Nome In {frm_Nome, frm_Chamou} Where Not String.IsNullOrEmpty(Nome)
                         Select Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = Nome)
        For Each Chamador As Form In Chamadores.Concat({frm_Principal.ActiveMdiChild})
            If Chamador Is Nothing Then Continue For
            For Each Campo As String In {"txt_Cliente", "txt_Entidade", "txt_Fornecedor"}
                Dim Encontrados As Control() = Chamador.Controls.Find(Campo, True)
                If Encontrados.Length > 0 AndAlso IsNumeric(Encontrados(0).Text) Then Return CLng(Encontrados(0).Text)
            Next
        Next
        Return 0
    End Function

    Private Sub frm_PesqEntidades_Endereco_Entrega_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Codigo_Pesquisado = 0
            ItemEnderecoEntrega = ""
            Dim Cod_Entidade As Long = Entidade_Chamador()
            lbl_Entidade.Text = If(Cod_Entidade > 0, Cod_Entidade & " - " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & Cod_Entidade), "")
            dgv_Pesquisa.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_ITEM, DS_ENDERECO_ENTREGA, NR_NUMERO_ENTREGA, DS_COMPLEMENTO_ENTREGA, DS_BAIRRO_ENTREGA, " &
                                                                         "DS_CIDADE_ENTREGA, DS_UF_ENTREGA, NR_CEP_ENTREGA FROM DBO.SEL_ENTIDADES_ENDERECO_ENTREGA " &
                                                                         "WHERE CD_ENTIDADE = ? ORDER BY CD_ITEM", Cod_Entidade))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Selecionar()
        If dgv_Pesquisa.CurrentRow Is Nothing OrElse Not IsNumeric(dgv_Pesquisa.CurrentRow.Cells("CD_ITEM").Value) Then Exit Sub
        Codigo_Pesquisado = CLng(dgv_Pesquisa.CurrentRow.Cells("CD_ITEM").Value)
        ItemEnderecoEntrega = CStr(Codigo_Pesquisado)
        Me.Close()
    End Sub

    Private Sub btn_Selecionar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar.Click
        Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Selecionar()
    End Sub

    Private Sub frm_PesqEntidades_Endereco_Entrega_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            Selecionar()
        ElseIf e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
