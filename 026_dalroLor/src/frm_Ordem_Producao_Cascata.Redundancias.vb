Imports Mivorio.Empresarial.BD

Partial Public Class frm_Ordem_Producao_Cascata

    ''' <summary>
    ''' The bill of materials under CodigoMaterial must not come back to a material already above it
    ''' (the cascade walkers recurse through the technical sheets with no cycle guard). False when it
    ''' does, with FichaTecnicaRedundante holding the sheet (material) whose component closes the loop,
    ''' ItemRedundante that component and cd_ItemRedundante its item in the sheet.
    ''' </summary>
    Private Function VerificarRedundancias(ByVal CodigoMaterial As Integer) As Boolean
        Return VerificarRedundanciasFilhos(CodigoMaterial, New HashSet(Of Integer) From {CodigoMaterial})
    End Function

    Private Function VerificarRedundanciasFilhos(ByVal CodigoSuperior As Integer, ByVal Acima As HashSet(Of Integer)) As Boolean
        Dim Componentes As List(Of Mivorio.Empresarial.BD.Tabelas.Materiais.MateriaisFichaTecnica) = _ordemProducaoServico.BuscarMateriasFichaTecnica(CodigoSuperior)
        For Each Componente In Componentes
            Dim Filho As Integer = Componente.CodigoMaterialFichaTecnica
            If Acima.Contains(Filho) Then
                FichaTecnicaRedundante = CStr(CodigoSuperior)
                ItemRedundante = CStr(Filho)
                cd_ItemRedundante = Componente.CodigoItem
                Return False
            End If
            Acima.Add(Filho)
            Dim Valido As Boolean = VerificarRedundanciasFilhos(Filho, Acima)
            Acima.Remove(Filho)
            If Not Valido Then Return False
        Next
        Return True
    End Function

End Class
