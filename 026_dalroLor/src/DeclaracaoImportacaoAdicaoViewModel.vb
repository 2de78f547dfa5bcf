' Builds the column/value map of one addition of an import declaration and passes it to Gravar.
' Gravar inserts into TBL_DECLARACAO_IMPORTACAO_ADICOES when the id is not positive and updates
' otherwise, returning the id either way.
Namespace Sistema.ViewModels

    ''' <summary>The additions of an import declaration (TBL_DECLARACAO_IMPORTACAO_ADICOES).</summary>
    Public Class DeclaracaoImportacaoAdicaoViewModel
        Inherits Mivorio.Empresarial.Design.ViewModels.AppViewModel

        ''' <summary>Saves the addition: a new one when model.id is 0, else the one with that id. Returns its id.</summary>
        Public Function CriarAdicao(ByVal model As DeclaracaoImportacaoAdicaoModel) As Integer
            Try
                ' Only CD_FABRICANTE goes through Codigo, so a manufacturer code of 0 is stored as
                ' NULL, while an amount or rate of 0 is stored as 0.
                Dim colunas As New Dictionary(Of String, Object) From {
                    {"CD_DECLARACAO", model.cdDeclaracao}, {"NR_ADICAO", model.nrAdicao}, {"CD_FABRICANTE", Codigo(model.cdFabricante)},
                    {"NR_DRAWBACK", model.nrDrawback}, {"VL_DESCONTO", model.vlDeconto}, {"VL_PESO_LIQUIDO", model.vlPesoLiquido},
                    {"VL_BC_II", model.vlBCII}, {"PR_BC_II", model.prBCII}, {"VL_II", model.vlII},
                    {"VL_BC_IPI", model.vlBCIPI}, {"PR_IPI", model.prIPI}, {"VL_IPI", model.vlIPI},
                    {"VL_BC_COFINS", model.vlBCCofinfs}, {"PR_COFINS", model.prCofins}, {"VL_COFINS", model.vlCofins},
                    {"VL_BC_PIS", model.vlBCPIS}, {"PR_PIS", model.prPIS}, {"VL_PIS", model.vlPIS},
                    {"VL_BASE_CALCULO_ANTIDUMPING", model.vlBaseCalculoAntidumping}, {"PR_ANTIDUMPING", model.prAntidumping},
                    {"VL_ANTIDUMPING", model.vlAntidumping}, {"DS_OBS", model.dsObs},
                    {"CD_USUARIOAT", CInt(Codigo_Usuario)}, {"DT_ATUALIZACAO", Funcoes.Busca_DataHora_Servidor(4)}}
                ' On insert the creator and the creation date are added, with the date copied from
                ' DT_ATUALIZACAO so both match. Updates leave them untouched.
                If model.id <= 0 Then
                    colunas.Add("CD_USUARIO", CInt(Codigo_Usuario))
                    colunas.Add("DT_CADASTRO", colunas("DT_ATUALIZACAO"))
                End If
                Return Gravar("TBL_DECLARACAO_IMPORTACAO_ADICOES", model.id, colunas)
            Catch ex As Exception
                ' Rethrown unchanged for the view's error handler.
                Throw
            End Try
        End Function

    End Class

End Namespace
