' Sets up the invoice form's toolbar icons and colours the invoice grid rows by
' electronic-document status. Carrega_Imagens takes every button image from the main form's shared
' image list, and any failure goes to Procedures.Trata_Erros. PintarLinhasGridLancamentosGerados
' reads each dgv_Nota row and sets its background, so it only has an effect once the grid holds
' rows.
Imports System.Data.OleDb
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Negocios
Imports Mivorio.Empresarial.DocsEletronicos.DocsEletronicos
Imports nMivorio.Feed.Negocios
Imports Mivorio.Empresarial.Bibliotecas
Imports MivorioBibliotecas = Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Negocios.ParametrosXML
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

#Region "Métodos"

    ''' <summary>
    ''' Carrega as imagens dos objetos da tela
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            ' Tool Strip Grid
            nav_Bar.ImageList = frm_Principal.img_Menus
            ' Each number is a position in frm_Principal.img_Menus; an index past the list's end
            ' throws, and the catch then skips the assignments after it.
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Limpar.Image = frm_Principal.img_Menus.Images(23)
            btn_Faturar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
            btn_Abrir.Image = frm_Principal.img_Menus.Images(78)
            btn_Email.Image = frm_Principal.img_Menus.Images(153)
            btn_Consulta_Lote_NFS.Image = frm_Principal.img_Menus.Images(96)
            btnEnviarEDoc.Image = frm_Principal.img_Menus.Images(175)

        Catch ex As Exception
            ' The current method's name is added so the logged message shows where the error
            ' arose.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub PintarLinhasGridLancamentosGerados()
        For i = 0 To dgv_Nota.RowCount - 1
            ' "NFE" rows always take this branch, but "NF/NFE" rows only once NR_DOCUMENTO holds a
            ' number; a DBNull value turns into an empty string here.
            If dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NFE" OrElse
           (dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NF/NFE" AndAlso
           (Not String.IsNullOrEmpty(dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value.ToString))) Then
                ' A row without an access key is left white whatever its return status.
                If Not (IsDBNull(dgv_Nota.Rows(i).Cells("NR_CHAVE_NFE").Value)) Then
                    ' Only status 100 turns the row green; any other code, such as 204, turns it
                    ' coral.
                    If (dgv_Nota.Rows(i).Cells("CD_STATUS_NFE_RETORNO").Value = 100) Then
                        dgv_Nota.Rows(i).DefaultCellStyle.BackColor = Color.PaleGreen
                    Else
                        dgv_Nota.Rows(i).DefaultCellStyle.BackColor = Color.LightCoral
                    End If
                Else
                    dgv_Nota.Rows(i).DefaultCellStyle.BackColor = Color.White
                End If
            ElseIf dgv_Nota.Rows(i).Cells("DS_ESPECIE_NF").Value = "NFSE" AndAlso
            (Not String.IsNullOrEmpty(dgv_Nota.Rows(i).Cells("NR_DOCUMENTO").Value.ToString)) Then
                ' The NFSE status is compared as text, so only the value "4" turns the row green.
                If (dgv_Nota.Rows(i).Cells("CD_STATUS_NFSE").Value = "4") Then
                    dgv_Nota.Rows(i).DefaultCellStyle.BackColor = Color.PaleGreen
                Else
                    dgv_Nota.Rows(i).DefaultCellStyle.BackColor = Color.LightCoral
                End If
            Else
                ' Every other row is set to white explicitly, which overwrites any colour it had
                ' before.
                dgv_Nota.Rows(i).DefaultCellStyle.BackColor = Color.White
            End If
        Next

    End Sub


#End Region

End Class
