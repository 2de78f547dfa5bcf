' Windows Forms pre-sale screen whose partial class declares the toolbar, status-bar, link and
' entry controls, and keeps a recordset shared by the permission check. Get_Permissao_User_OLD
' opens that recordset for the current form name and user code, then marks the window title
' read-only when no edit right is granted. Carrega_Imagens attaches the main form's image list to
' the menu bar and gives each toolbar button an image from it. Both methods hand any exception to
' Procedures.Trata_Erros.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports System.Reflection
Imports dalroLor.Enums
Imports AutoMapper
Imports System.Linq.Dynamic
Imports System.Linq
Imports System.Data.Linq

Partial Public Class frm_Pre_Venda
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lkb_Carteira As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ed_VlDesconto_Itens As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ed_VlProdutos As System.Windows.Forms.TextBox
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Copiar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_VlDesconto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ed_VlTotal_Descontos As System.Windows.Forms.TextBox
    Friend WithEvents btn_Nota As System.Windows.Forms.ToolStripButton
    Friend WithEvents lkb_Cliente As LinkLabel
    Friend WithEvents txt_Tabela_Preco As TextBox
    Friend WithEvents btn_Tabela_Preco As Button
    Friend WithEvents lbl_Tabela_Preco As Label
    Friend WithEvents lkb_Vendedor As LinkLabel
    Friend WithEvents lkb_Tabela_Preco As LinkLabel
    Friend WithEvents btn_Rastreamento As ToolStripMenuItem
    Friend WithEvents lbkSaldoVendedor As Label

    ''' <summary>
    ''' ADODB recordset that receives the permission row; the method below sets its connection and
    ''' cursor location before opening it.
    ''' </summary>
    Private TbPermissoes As Recordset

    Private Function Get_Permissao_User_OLD() As Byte
        Try
            ' The status text is written and DoEvents called first so the main form can repaint
            ' its status label before the query runs.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Comando As String = ""

            ' Connection and client-side cursor location are set here, before the command is
            ' opened through Procedures.Abrir_RecordSet.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter matches this form's Name, with each single quote doubled so it stays
            ' inside the SQL string literal, and the numeric user code from Variaveis.
            Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                      "WHERE (DS_NOMEFORM = '" & Name.Replace("'", "''") & "') AND (CD_CODUSUARIO = " & CStr(Variaveis.Codigo_Usuario) & ")"

            ' Along with the command, the current method's name and this form's name are passed to
            ' the shared recordset helper.
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name,
                                       0, TbPermissoes, Comando)

            Comando = String.Empty

            ' The title changes only when all three flags are False; for example, with X_INCLUIR
            ' False, X_EXCLUIR False and X_ALTERAR True, the title stays as it was.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And
               (TbPermissoes.Fields("X_EXCLUIR").Value = False) And
               (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text + " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            ' The exception message and this method's name are joined on separate lines and
            ' reported with the form name.
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()

        Try
            ' The menu bar shares the same image list that the buttons below take their images
            ' from.
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Each button takes a fixed index in frm_Principal.img_Menus, so reordering that list
            ' changes the images here; an index past the end throws, and the buttons after it keep
            ' no image.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Nota.Image = frm_Principal.img_Menus.Images(21)
            btn_Importar_Doc.Image = frm_Principal.img_Menus.Images(60)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
        Catch ex As Exception
            ' Failures are reported the same way as in the permission check, with this method's
            ' name.
            Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
