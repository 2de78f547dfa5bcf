' Reads the UF of the current company branch by building a SQL query and running it through the
' form's repository.
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI.Cadastros.ReceitasPmpp.TimelineReceita
Imports Mivorio.Empresarial.UI.Services
Partial Public Class frm_Receituarios
    Inherits Form

    ''' <summary>
    ''' Walks from branch to entity, entity to city and city to state, returning that state's DS_UF.
    ''' </summary>
    Private Function ObterUfEmpresa() As String

        Dim builder As New System.Text.StringBuilder()

        builder.AppendLine("SELECT TBL_ENDERECO_ESTADOS.DS_UF")
        builder.AppendLine("FROM TBL_EMPRESAS_FILIAIS")
        builder.AppendLine("JOIN TBL_ENTIDADES")
        builder.AppendLine(vbTab + "ON TBL_ENTIDADES.CD_ENTIDADE = TBL_EMPRESAS_FILIAIS.CD_ENTIDADE")
        builder.AppendLine("JOIN TBL_ENDERECO_CIDADES")
        builder.AppendLine(vbTab + "ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES.CD_CIDADE")
        builder.AppendLine("JOIN TBL_ENDERECO_ESTADOS")
        builder.AppendLine(vbTab + "ON TBL_ENDERECO_ESTADOS.CD_ESTADO = TBL_ENDERECO_CIDADES.CD_ESTADO")
        ' The branch code is read from Variaveis.Codigo_Filial at call time, so the result follows
        ' whichever branch is current then.
        builder.AppendLine($"WHERE TBL_EMPRESAS_FILIAIS.CD_FILIAL = {Variaveis.Codigo_Filial}")

        Return _repositorio.BuscarPorQuery(Of String)(builder.ToString)

    End Function

End Class
