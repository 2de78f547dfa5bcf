' Loads company settings, sets toolbar images from the main form's shared image list, and returns
' the lots chosen in the grid to the form that opened this one. The settings query reads the
' company row for Codigo_Empresa and keeps only NR_TIPO_EMPRESA in Cod_Tipo_Empresa. Multi_Selecao
' depends on frm_Chamou_Local naming the caller. Errors in the loading methods go to Trata_Erros
' with the method's name.
Partial Public Class frm_Consulta_Estoque_Lotes
    Inherits System.Windows.Forms.Form

    Private Sub Carrega_Configuracoes_Empresa()
        Try
            ' Setting the status text and then calling DoEvents lets the main form repaint before
            ' the blocking query runs.
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Empresa."
            System.Windows.Forms.Application.DoEvents()

            Dim Rst_Empresa As New ADODB.Recordset
            Dim SQL As String
            With Rst_Empresa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                SQL = "SELECT NR_TIPO_EMPRESA, X_USA_CONTROLE_LOTES, X_USA_TIPO_EMBALAGEM, X_NATUREZA_ESTOQUE_USUARIO FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Empresa, SQL)
                SQL = String.Empty
                ' Reads only the current row. If no company matches, the field read raises an
                ' error, which is passed to Trata_Erros.
                Cod_Tipo_Empresa = !NR_TIPO_EMPRESA
                .Close()
                Rst_Empresa = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Carrega_Imagens()
        Try
            nav_Bar.ImageList = frm_Principal.img_Menus
            ' The indexes are positions in frm_Principal.img_Menus. An index past its count
            ' throws, and the error is reported through Trata_Erros.
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Estoque_Fracionado.Image = frm_Principal.img_Menus.Images(20)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Multi_Selecao()
        ' Only the etiquetas caller receives lots. For any other caller, the form just closes.
        Select Case frm_Chamou_Local
            Case "frm_Materiais_Etiquetas"
                frm_Materiais_Etiquetas.txt_Lote.Text = ""
                For i As Integer = 0 To Me.dgv_Estoque.RowCount - 1
                    If Me.dgv_Estoque.Rows(i).Selected = True Then
                        ' Appends the CD_LOTE of every selected row, each followed by ";". For
                        ' example, selected rows A12 and B07 give "A12;B07;".
                        frm_Materiais_Etiquetas.txt_Lote.Text = frm_Materiais_Etiquetas.txt_Lote.Text & Me.dgv_Estoque.Rows(i).Cells("CD_LOTE").Value & ";"
                        frm_Materiais_Etiquetas.lbl_Lote.Text = "SELEÇÃO MULTIPLA"
                    End If
                Next
                ' Drops the trailing semicolon added after the last lot, e.g. "A12;B07;" becomes
                ' "A12;B07". Skipped when no row is selected.
                If Len(frm_Materiais_Etiquetas.txt_Lote.Text) > 0 Then frm_Materiais_Etiquetas.txt_Lote.Text = Mid(frm_Materiais_Etiquetas.txt_Lote.Text, 1, Len(frm_Materiais_Etiquetas.txt_Lote.Text) - 1)
                Provider_Erro(frm_Principal.ErrorProvider, frm_Materiais_Etiquetas.txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
        Me.Close()
    End Sub

End Class
