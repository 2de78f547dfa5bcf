' Sets up this form's access check and its toolbar icons. One routine queries the permissions view
' for the current form name and user code over the shared connection, and marks the window title
' read-only when the include, delete and alter flags are all false. The other copies icons from
' the main form's shared image list onto the menu bar and its buttons. Both report exceptions
' through Trata_Erros with the method name.
Imports Mivorio.Funcoes
Imports System.Data.SqlClient
Imports Excel = Microsoft.Office.Interop.Excel
Imports Mivorio.Design.Compras
Imports Mivorio.Design
Imports Mivorio.Design.Estoque

Partial Public Class frm_Compras_Solicitacao_Transferencias
    Inherits System.Windows.Forms.Form


    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' DoEvents lets the main form repaint the status text before the query blocks the UI
            ' thread.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim STS_SQL As String = ""

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The filter uses Me.Name, so the permission rows are matched by the form's design
                ' name; renaming the form changes which rows are found.
                STS_SQL = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "')" &
                          " AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, STS_SQL)

            End With

            STS_SQL = String.Empty

            ' Read-only applies only when all three flags are false; any single true flag leaves
            ' the title unchanged.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then

                ' The text is appended, so a second call would add the suffix twice.
                Me.Text += " - SOMENTE LEITURA"

            End If

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            ' Each index is a position in frm_Principal.img_Menus, so reordering that list changes
            ' these icons. An out-of-range index throws into the Catch, and the buttons after it
            ' keep no icon.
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
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_CancelaOP.Image = frm_Principal.img_Menus.Images(22)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Importar.Image = frm_Principal.img_Menus.Images(78)
            btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)
            btn_Nota_Transferencia.Image = frm_Principal.img_Menus.Images(21)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
