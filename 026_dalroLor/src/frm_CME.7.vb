' Loads the ISSQN taxation choices for the current branch's city when the NFS-e configuration uses
' API mode 5, then selects the value stored on the record. Also converts ICMS-ST relief reasons
' between form positions 1 to 3 and the codes 3, 9 and 12.
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.TalsaRo.Entidades.Enums
Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    Private Sub GerarNaturezaOperacao()

        If Not IsNothing(_configuracaoNfse) Then
            If _configuracaoNfse.UtilizaApi = 5 Then
                Try
                    ' Chained lookups from branch to entity to city; any missing record makes
                    ' FirstOrDefault return Nothing, and the exception sends control to the Catch.
                    Dim CodigoCidade As Integer = _contexto.BuscarTodosRegistros(Of Filial).FirstOrDefault(Function(x) x.CodigoEmpresa = Variaveis.Codigo_Empresa AndAlso x.Codigo = Variaveis.Codigo_Filial).CodigoEntidade
                    Dim CodigoRais As Integer = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade).FirstOrDefault(Function(x) x.Codigo = CodigoCidade).CodigoCidade

                    If _contexto.BuscarTodosRegistros(Of Cidade).FirstOrDefault(Function(x) x.Codigo = CodigoRais).CodigoRais = 4209102 Then 'CODIGO RAIS DE JOINVILLE
                        cmb_Tributacao_ISSQN.Items.Clear()
                        For Each natureza In UtilitarioEnumerador.ObterTodos(Of ENaturezaOperacaoJoinville)
                            cmb_Tributacao_ISSQN.Items.Add(natureza.Descricao)
                        Next
                    End If

                    ' Runs whether or not the list was rebuilt. A stored value outside the combo's
                    ' range throws, so the selection is cleared instead.
                    cmb_Tributacao_ISSQN.SelectedIndex = TbCME.Fields("NR_TRIBUTACAO_ISSQN").Value
                Catch
                    cmb_Tributacao_ISSQN.SelectedIndex = -1
                End Try
            End If
        End If

    End Sub

#Region " DESONERAÇÃO "

    ''' <summary>
    ''' With formulario False, a form position maps to a code, so 2 gives 9. With True, a code maps
    ''' back to a position, so 9 gives 2. Any unmapped input gives 0.
    ''' </summary>
    Private Function RetornarCodigoMotivoDesoneracaoIcmsSt(numeroMotivoDesoneracaoIcmSt As Integer, Optional formulario As Boolean = False) As Integer

        If formulario = False Then

            Select Case numeroMotivoDesoneracaoIcmSt
                Case 1
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 3
                Case 2
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 9
                Case Is = 3
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 12
                Case Else
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 0
            End Select

        Else

            Select Case numeroMotivoDesoneracaoIcmSt
                Case Is = 3
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 1
                Case Is = 9
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 2
                Case Is = 12
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 3
                Case Else
                    RetornarCodigoMotivoDesoneracaoIcmsSt = 0
            End Select

        End If


    End Function

#End Region

End Class
