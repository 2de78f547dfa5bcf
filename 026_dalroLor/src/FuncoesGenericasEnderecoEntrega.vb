' Looks up a customer's delivery addresses and ties them to WinForms controls. An address can be
' picked in a search dialog or typed as a code, and either path ends in
' ObterDescricaoEnderecoEntrega, which puts the matching description in a label. The address
' fields are shown or hidden depending on whether the customer has any addresses. All lookups go
' through the one repository that the instance holds.
Imports Mivorio.Empresarial.Entities.Entidades
Imports Mivorio.Empresarial.Repositorio.Cadastros

Public Class FuncoesGenericasEnderecoEntrega

    Private _entidadeRepositorio As New EntidadeRepositorio()

    Public Function BuscarDescricaoEnderecoEntrega(ByVal codigoCliente As Integer) As String
        ' Reset before the dialog opens so a code left over from an earlier search is not read as
        ' this pick; after the dialog closes, only a value above zero counts.
        Codigo_Pesquisado = 0

        ' Aqui precisava chamar o form de pesquisa do endereço
        Dim Parametros As New ParametrosPesquisa()
        Parametros.tituloFormulario = "Pesquisa de Endereço de Entrega"
        Parametros.AdicionarColunaGrid("Código", "CD_ITEM", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Descrição", "DS_ENDERECO_ENTREGA", True, 800, True, True, DataGridViewContentAlignment.NotSet)
        Parametros.tabelaPesquisa = "TBL_ENTIDADES_ENDERECO_ENTREGA"
        Parametros.sqlPesquisa = String.Format("SELECT CD_ID, CD_ITEM, DS_ENDERECO_ENTREGA FROM TBL_ENTIDADES_ENDERECO_ENTREGA WHERE CD_ENTIDADE = {0}", codigoCliente)

        Using Pesquisa As New frmPesquisaPadraoPraticagem(Parametros, 0)
            Pesquisa.ShowDialog()
        End Using

        If Codigo_Pesquisado > 0 Then
            Return ObterDescricaoEnderecoEntrega(Codigo_Pesquisado, codigoCliente)
        End If

        Return Nothing
    End Function

    Public Function ObterDescricaoEnderecoEntrega(ByVal codigoPesquisado As Long, ByVal codigoCliente As Integer) As String
        ' Loads all of the customer's addresses and keeps the first one whose item code matches;
        ' with no match the result is Nothing.
        Return _entidadeRepositorio.ObterEnderecoEntrega(codigoCliente).Where(Function(x) x.CodigoItem = codigoPesquisado).Select(Function(x) x.DescricaoEndereco).FirstOrDefault()
    End Function

    Public Function ValidarEnderecoEntrega(ByRef textBoxEnderecoEntrega As TextBox, ByRef labelEnderecoEntrega As Label, ByVal codigoCliente As Integer) As String

        Dim codigo As Integer
        ' Non-numeric text or a positive code is checked; empty text, zero or a negative number
        ' only clears the label and the error icon. For "abc", TryParse fails and codigo stays 0,
        ' so the label is emptied and the error is shown.
        If textBoxEnderecoEntrega.Text <> "" AndAlso (Not Integer.TryParse(textBoxEnderecoEntrega.Text, codigo) OrElse codigo > 0) Then

            labelEnderecoEntrega.Text = If(codigo > 0, ObterDescricaoEnderecoEntrega(codigo, codigoCliente), "")

            If labelEnderecoEntrega.Text = "" Then
                textBoxEnderecoEntrega.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, textBoxEnderecoEntrega, "Código de Endereço de Entrega Inexistente", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, textBoxEnderecoEntrega, "", ErrorIconAlignment.MiddleLeft)
            End If

        Else
            labelEnderecoEntrega.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, textBoxEnderecoEntrega, "", ErrorIconAlignment.MiddleLeft)
        End If

        Return Nothing
    End Function

    Public Sub ExibirEnderecoEntrega(ByRef textBoxEnderecoEntrega As TextBox, ByRef labelEnderecoEntrega As Label, ByRef butonEnderecoEntrega As Button, ByRef panelEnderecoEntrega As Panel, Optional ByVal codigoEntidade As Integer = 0, Optional ByVal reajustarPanel As Boolean = False, Optional ByVal labelNomeCampo As Label = Nothing)

        ' The fields appear only when the customer has at least one delivery address; the default
        ' code 0 is still queried.
        Dim exibirCampos As Boolean = If(codigoEntidade >= 0 AndAlso _entidadeRepositorio.ObterEnderecoEntrega(codigoEntidade).Count() > 0, True, False)
        textBoxEnderecoEntrega.Visible = exibirCampos
        butonEnderecoEntrega.Visible = exibirCampos
        labelEnderecoEntrega.Visible = exibirCampos

        If Not labelNomeCampo Is Nothing Then labelNomeCampo.Visible = exibirCampos

        ' With resizing, the panel stays visible and only its height follows the fields; otherwise
        ' the whole panel is hidden and disabled along with them.
        If reajustarPanel Then
            panelEnderecoEntrega.Height = If(exibirCampos, 130, 100)
        Else
            panelEnderecoEntrega.Visible = exibirCampos
            panelEnderecoEntrega.Enabled = exibirCampos
        End If
    End Sub
End Class
