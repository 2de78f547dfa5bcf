' Helpers for the NFe import form: one picks the identification code a newly imported product is
' registered with, the other takes toolbar and button icons from the main form's shared image
' list.
Imports System.Reflection
Imports dalroLor.Funcoes
Imports dalroLor.Procedures

Partial Public Class frm_Importar_NFe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    Private Function BuscarCodigoIdentificacaoImportacaoProduto(ByVal CodigoMaterial As String) As String
        Dim _return As String
        Dim Qtd As Long

        ' The duplicate check runs only when this system-wide setting is true; otherwise the
        ' supplier's code is used unchanged.
        If Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_PERMITIR_COD_IDENTIFICACAO_IGUAL_DETALHAMENTO FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False) Then
            ' Single quotes are doubled so the code fits inside the SQL literal; with no match the
            ' query yields the default 0.
            Qtd = retornarValorConsulta(Of Long)(String.Format("SELECT CD_MATERIAL FROM TBL_MATERIAIS WHERE CD_IDENTIFICACAO = '{0}'", Replace(CodigoMaterial, "'", "''")), 0, False)

            If Qtd > 0 Then
                MsgBox(String.Format("Existe um produto com o código de identificação ""{0} "" já cadastrado no sistema.{1}Um novo produto será cadastrado sem essa informação.",
                                      CodigoMaterial, vbNewLine), vbInformation, My.Application.Info.Title)
                ' An empty code lets the product still be registered, just without an
                ' identification code.
                _return = ""
            Else
                _return = CodigoMaterial
            End If
        Else
            _return = CodigoMaterial
        End If

        Return _return

    End Function
    Private Sub Carrega_Imagens()
        Try
            'Carrega imagens do menu principal
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are picked by fixed position, so reordering frm_Principal.img_Menus changes
            ' every button's image.
            btn_Executar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Importar.Image = frm_Principal.img_Menus.Images.Item(20)
            btn_Download_NFE.Image = frm_Principal.img_Menus.Images.Item(147)
            btn_Manifestar_NFE.Image = frm_Principal.img_Menus.Images.Item(148)
            btn_Gera_Lotes.Image = frm_Principal.img_Menus.Images.Item(102)
            btn_CadastrarLote.Image = frm_Principal.img_Menus.Images.Item(31)
        Catch ex As System.Exception
            ' Any failure is passed to Trata_Erros with the method name.
            Call Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
