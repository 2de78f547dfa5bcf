' Two lookups for serial-number handling on the invoice form. One loads the serial-number rows
' recorded for an item from the billing repository. The other decides whether a material needs
' arms or serial-number control. Both report failures through Trata_Erros instead of throwing, and
' then return their result variable as it stands.
Imports System.Globalization
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio.Faturamentos
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Function RetornarInseriuNumeroSerie(codigoLancamento As String, codigoMaterial As String, codigoItem As String) As List(Of Entities.Faturamento.Nota_Fiscal.NotaFiscalItensNumeroSerie)
        Dim listaInseriuNumeroSerie As List(Of Entities.Faturamento.Nota_Fiscal.NotaFiscalItensNumeroSerie)

        Try
            listaInseriuNumeroSerie = _faturamentoRepositorio.ObterNotaFiscalItensNumeroSerie(codigoLancamento, codigoMaterial, codigoItem)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

        ' After a caught failure the list was never assigned, so the caller gets Nothing.
        Return listaInseriuNumeroSerie
    End Function

    Private Function ValidarProdutoControleArmamento(codigoMaterial As String) As Boolean
        Dim produtoControleArmamento As Boolean

        Try
            ' A null or empty code returns False without any repository call.
            If String.IsNullOrEmpty(codigoMaterial) Then
                Return False
            End If

            Dim material = _materialRepositorio.BuscarMaterial(codigoMaterial)

            Dim notaFiscalItens As Tabelas.NotaFiscalItens = _bancoContexto.BuscarTodosRegistros(Of Tabelas.NotaFiscalItens)().
                                                                            Where(Function(x) x.CodigoLancamento = txt_Codigo.Text).
                                                                            First()
            ' Either condition alone is enough: the material's arms-control type is Arma, or
            ' serial-number control is switched on.
            produtoControleArmamento = material.ControleArmamento = Entities.Materiais.TipoControleArmamento.Arma OrElse material.UsarControleNumeroSerie
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & _
                        "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

        ' After a reported error the Boolean default False is returned.
        Return produtoControleArmamento
    End Function
End Class
