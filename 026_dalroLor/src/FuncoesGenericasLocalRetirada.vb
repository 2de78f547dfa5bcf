' Does for a filial's pickup locations what the delivery-address helpers do for a customer. A
' location picked in a search dialog or typed as a code resolves to its address text, which is
' shown in a label, and the filial's default location can pre-fill the fields. Lookups go through
' one repository that each instance builds on a database context taken from the IoC kernel.
Imports Ninject
Imports Mivorio.Empresarial.Repositorio.Filiais

Public Class FuncoesGenericasLocalRetirada

    Private _localRetiradaRepositorio As New LocalRetiradaRepositorio(Mivorio.Empresarial.Negocios.IoC.Kernel.[Get](Of Mivorio.Empresarial.BD.BancoContexto)())

    Public Function BuscarDescricaoLocalRetirada(ByVal codigoFilial As Integer) As String
        ' Cleared first so that only a pick made in this dialog, meaning any code above zero, is
        ' used afterwards.
        Codigo_Pesquisado = 0

        ' Aqui precisava chamar o form de pesquisa do endereço
        Dim Parametros As New ParametrosPesquisa()
        Parametros.tituloFormulario = "Pesquisa de Local de Retirada"
        Parametros.AdicionarColunaGrid("Código", "CD_ITEM", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        Parametros.AdicionarColunaGrid("Descrição", "DS_ENDERECO_RETIRADA", True, 800, True, True, DataGridViewContentAlignment.NotSet)
        Parametros.tabelaPesquisa = "TBL_FILIAIS_LOCAL_RETIRADA"
        Parametros.sqlPesquisa = String.Format("SELECT CD_ID, CD_ITEM, DS_ENDERECO_RETIRADA FROM TBL_FILIAIS_LOCAL_RETIRADA WHERE CD_FILIAL = {0}", codigoFilial)

        Using Pesquisa As New frmPesquisaPadraoPraticagem(Parametros, 0)
            Pesquisa.ShowDialog()
        End Using

        If Codigo_Pesquisado > 0 Then
            Return ObterDescricaoLocalRetirada(Codigo_Pesquisado, codigoFilial)
        End If

        Return Nothing
    End Function

    Public Function ObterDescricaoLocalRetirada(ByVal codigoPesquisado As Long, ByVal codigoCliente As Integer) As String
        ' The second parameter carries the filial code from callers in this class. CInt throws an
        ' OverflowException for a code outside the Integer range, and the null-conditional gives
        ' Nothing when no location matches.
        Return _localRetiradaRepositorio.BuscarLocalRetirada(codigoCliente, CInt(codigoPesquisado)).FirstOrDefault()?.EnderecoRetirada
    End Function

    Public Function ValidarEnderecoEntrega(ByRef textBoxLocalRetirada As TextBox, ByRef labelLocalRetirada As Label, ByVal codigoFilial As Integer) As String

        Dim codigo As Integer
        ' Same rule as for delivery addresses: non-numeric text or a positive code is looked up,
        ' while empty, zero or negative input only clears the label and the error icon.
        If textBoxLocalRetirada.Text <> "" AndAlso (Not Integer.TryParse(textBoxLocalRetirada.Text, codigo) OrElse codigo > 0) Then

            labelLocalRetirada.Text = If(codigo > 0, ObterDescricaoLocalRetirada(codigo, codigoFilial), "")

            If labelLocalRetirada.Text = "" Then
                textBoxLocalRetirada.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, textBoxLocalRetirada, "Código de Local de Retirada Inexistente", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, textBoxLocalRetirada, "", ErrorIconAlignment.MiddleLeft)
            End If

        Else
            labelLocalRetirada.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, textBoxLocalRetirada, "", ErrorIconAlignment.MiddleLeft)
        End If

        Return Nothing
    End Function

    Public Sub ExibirLocalRetirada(ByRef textBoxLocalRetirada As TextBox, ByRef labelLocalRetirada As Label, ByRef butonLocalRetirada As Button, Optional ByVal codigoFilial As Integer = 0)
        ' Fills the controls only when the filial has a default location; otherwise the box and
        ' label keep whatever they already hold.
        Dim localRetiradaPadrao = _localRetiradaRepositorio.BuscarLocalRetiradaPadraoFilial(codigoFilial)

        If Not IsNothing(localRetiradaPadrao) Then
            textBoxLocalRetirada.Text = localRetiradaPadrao.CodigoItem
            labelLocalRetirada.Text = localRetiradaPadrao.EnderecoRetirada
        End If
    End Sub
End Class
