' Holds the declarations and two helpers for a search form over a chart of accounts, with a
' navigator toolbar, a status strip and a grid whose columns are declared here. Carrega_Imagens
' takes its toolbar icons from the image list on frm_Principal. Verifica_CNPJ checks a CPF or CNPJ
' typed into txt_Texto and rewrites the box with the standard mask. Both helpers send any
' exception to Trata_Erros with the form name.
Imports System.Data.Odbc
Imports ADODB
Partial Public Class frm_PesqContabil_Plano_Contas
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_MultiSelecao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_CONTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_TIPO_CONTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CLASSIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_VINCULADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ATIVO_EXTENSO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn

#Region "Painel de Imagens"
    ''' <summary>
    ''' Icons are picked by fixed positions in frm_Principal.img_Menus, so reordering that list
    ''' changes the icons here; a missing index throws, and buttons after that point keep no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' Carga de Imagens
            Me.Nav_Bar.ImageList = frm_Principal.img_Menus

            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            ' The method name is added to the message so the error report shows which helper
            ' failed.
            Trata_Erros(ex.Message + vbNewLine + _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Verifica CGC"
    ''' <summary>
    ''' Returns True only for a valid 11-digit CPF or 14-digit CNPJ, and leaves txt_Texto holding
    ''' the masked form; every False path except the exception path shows a message first.
    ''' </summary>
    Private Function Verifica_CNPJ() As Boolean
        Try
            ' Only dots, slashes and dashes are removed, so masked and bare input both work, but
            ' spaces or letters still count toward the length below.
            txt_Texto.Text = Replace(txt_Texto.Text, ".", "")
            txt_Texto.Text = Replace(txt_Texto.Text, "/", "")
            txt_Texto.Text = Replace(txt_Texto.Text, "-", "")

            ' Any other length, including an empty box, is rejected before any check-digit test
            ' runs.
            If Len(txt_Texto.Text) <> 14 And Len(txt_Texto.Text) <> 11 Then
                MsgBox("Informe um CNPJ ou CPF Válido..", MsgBoxStyle.Critical, My.Application.Info.Title)
                Return False
            Else
                If Len(txt_Texto.Text) = 11 Then
                    If CPF_Valido(txt_Texto.Text) = True Then
                        ' Masks as 3.3.3-2, e.g. 12345678909 becomes 123.456.789-09.
                        txt_Texto.Text = Mid(txt_Texto.Text, 1, 3) + "." + Mid(txt_Texto.Text, 4, 3) + "." + Mid(txt_Texto.Text, 7, 3) + "-" + Mid(txt_Texto.Text, 10, 2)
                        Return True
                    Else
                        MsgBox("O Número " + txt_Texto.Text + " é um CPF Informado é Inválido.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        Return False
                    End If
                Else
                    ' Always true at this point, since the length is already known to be 11 or 14.
                    If Len(txt_Texto.Text) = 14 Then
                        If Mivorio.Empresarial.Utilitarios.UtilitarioTexto.CnpjValido(txt_Texto.Text) Then
                            ' Masks as 2.3.3/4-2, e.g. 12345678000195 becomes 12.345.678/0001-95.
                            txt_Texto.Text = Mid(txt_Texto.Text, 1, 2) + "." + Mid(txt_Texto.Text, 3, 3) + "." + Mid(txt_Texto.Text, 6, 3) + "/" + Mid(txt_Texto.Text, 9, 4) + "-" + Mid(txt_Texto.Text, 13, 2)
                            Return True
                        Else

                            MsgBox("O Número " + txt_Texto.Text + " é um CNPJ Informado é Inválido.", MsgBoxStyle.Critical, My.Application.Info.Title)
                            Return False
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            ' No Return runs after this, so the function yields the Boolean default False.
            Trata_Erros(ex.Message + vbNewLine + _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

End Class
