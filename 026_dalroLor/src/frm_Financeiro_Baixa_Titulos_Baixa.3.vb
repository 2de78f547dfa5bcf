' Exposes the advance-account balance through a property and sets each toolbar button's icon, and
' the nav bar's image list, from the main form's shared image list, reporting any failure through
' Trata_Erros.
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes straight through to the vlSaldoContaAdiantamento field: the setter stores the value
    ''' as given and the getter returns it unchanged.
    ''' </summary>
    Public Property _vlSaldoContaAdiantamento() As Double
        Set(ByVal value As Double)
            vlSaldoContaAdiantamento = value
        End Set
        Get
            Return vlSaldoContaAdiantamento
        End Get
    End Property

    Private Sub Carrega_Imagens()
        Try
            ' Sharing the main form's image list lets nav-bar items refer to the same icons.
            Me.nav_Bar.ImageList = frm_Principal.img_Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            ' Indexes such as 69 and 96 depend on the order of images in img_Menus; an index out
            ' of range throws, which skips every later assignment.
            Me.btn_Custos.Image = frm_Principal.img_Menus.Images(69)
            ' Reuses index 4, so the receipt button shows the same icon as the print button.
            Me.btn_Recibo.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Modelo_Baixa.Image = frm_Principal.img_Menus.Images("Multiplos.jpg")
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

        Catch ex As Exception
            ' Appending the current method's name lets the error report identify which routine
            ' failed.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
