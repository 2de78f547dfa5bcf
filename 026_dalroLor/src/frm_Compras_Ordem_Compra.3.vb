' Holds two helpers of the form. The first reads the current user's permission row for this form
' and marks the window title read-only when including, deleting and altering are all denied. The
' second gives the menu buttons icons taken by index from the main form's shared image list. Both
' send any exception to Trata_Erros with the failing method's name.
Imports System.Data.Common
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports dalroLor.Bibliotecas
Imports System.Math
Imports dalroLor.Relatórios.Ordem_de_Compra

Partial Public Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------
    Private Function Get_Permissao_User_OLD() As Byte
        '-----------------------------------------------------------

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                ' The recordset is bound to the shared connection CnBanco with a client-side
                ' cursor, so these settings must come before Abrir_RecordSet opens it.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            End With

            Dim sSql As String
            ' The filter pairs this form's Name with Codigo_Usuario, so the code expects one
            ' permission row per form and user.
            sSql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, sSql)

            sSql = String.Empty
            ' Only the current row is checked. With no row returned, reading Fields raises an
            ' error, control goes to the Catch and the title is left unchanged. The suffix is
            ' appended rather than set, so each run adds it again.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function
    '-----------------------------------------------------------
    Private Sub Carrega_Imagens()
        '-----------------------------------------------------------

        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            ' Indices are positions in frm_Principal.img_Menus. An index past the list's end
            ' throws, and the Catch then skips every assignment after it.
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
            Me.btn_Importar_Dados.Image = frm_Principal.img_Menus.Images.Item(71)
            Me.btn_Autorizar.Image = frm_Principal.img_Menus.Images.Item(79)
            Me.btn_Reprovar.Image = frm_Principal.img_Menus.Images.Item(81)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            Me.btn_Custos.Image = frm_Principal.img_Menus.Images.Item(69)
            Me.btn_Importar_Doc.Image = frm_Principal.img_Menus.Images.Item(60)
            Me.BtnPermissaoDepartamento.Image = frm_Principal.img_Menus.Images.Item(164)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
