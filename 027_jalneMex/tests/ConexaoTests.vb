' Checks that Conexao carries the host's company, branch, period and menu images into the library.
' Conectar opens the screen named in Tag_Exportacao. An unknown name, or passing False, opens
' nothing, but the session values still arrive. A double click on the DDA screen's result tree is
' tested before anything has filled it.
Imports System.Drawing
Imports System.Reflection
Imports jalneMex

''' <summary>
''' Conexao as the host program uses it: it carries the session into the library and opens the
''' screen whose name is in Tag_Exportacao.
''' </summary>
Public Class ConexaoTests

    Private Shared Function Conexao_Host(Tela As String) As Conexao
        ' The host hands its menu images; the screens take theirs by position.
        Dim Imagens As New ImageList
        ' Runs 0 to 24, giving 25 blank 16x16 images so that any position a screen asks for up to
        ' 24 exists.
        For i As Integer = 0 To 24
            Imagens.Images.Add(New Bitmap(16, 16))
        Next
        Return New Conexao With {
            .Tag_Exportacao = Tela,
            .Ds_Periodo = "01/03/2024 a 31/03/2024",
            .Codigo_Empresa_Principal = 3,
            .Codigo_Filial_Principal = 4,
            .img_Menus_Principal = Imagens}
    End Function

    Private Shared Function Texto(Tela As Form, Campo As String) As String
        ' Single fails the test if the control is missing or appears more than once anywhere in
        ' the form's control tree.
        Return Tela.Controls.Find(Campo, True).Single().Text
    End Function

    <Fact>
    Public Sub Conectar_opens_the_named_screen_with_the_hosts_session()
        Conexao_Host("frm_ContasPagar_DDA").Conectar()

        Dim Tela As Form = Application.OpenForms("frm_ContasPagar_DDA")
        Try
            Assert.IsType(Of frm_ContasPagar_DDA)(Tela)
            Assert.True(Tela.Visible)
            Assert.Equal("3", Texto(Tela, "txt_Empresa"))
            Assert.Equal("4", Texto(Tela, "txt_Filial"))
            ' The period "01/03/2024 a 31/03/2024" ends up split into the start and end dates.
            Assert.Equal("01/03/2024", Texto(Tela, "txt_DtInicial"))
            Assert.Equal("31/03/2024", Texto(Tela, "txt_DtFinal"))
        Finally
            ' Tela is Nothing when no form by that name opened, so ?. keeps Finally from throwing
            ' over the real failure.
            Tela?.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Conectar_opens_nothing_for_an_unknown_name_or_when_told_not_to()
        Dim Abertas As Integer = Application.OpenForms.Count

        Conexao_Host("frm_Exportar_SPED_Fiscal").Conectar()
        Conexao_Host("frm_ContasPagar_DDA").Conectar(False)

        ' The number of open forms is unchanged, so neither call opened a screen.
        Assert.Equal(Abertas, Application.OpenForms.Count)
        ' Even without a screen, Conectar copied the company code 3 into Variaveis.
        Assert.Equal(3, Variaveis.Codigo_Empresa)
    End Sub

    <Fact>
    Public Sub Double_click_on_the_empty_result_tree_of_the_DDA_screen_does_nothing()
        Conexao_Host("frm_ContasPagar_DDA").Conectar()

        Dim Tela As Form = Application.OpenForms("frm_ContasPagar_DDA")
        Try
            ' Nothing is selected before an export has filled the tree.
            Dim Arvore As Control = Tela.Controls.Find("TreeView", True).Single()
            ' OnDoubleClick is protected, so reflection raises the DoubleClick event; the test
            ' passes if the handler returns without throwing while no node is selected.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Arvore, {EventArgs.Empty})
        Finally
            Tela?.Close()
        End Try
    End Sub

End Class
