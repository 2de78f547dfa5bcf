Imports LinqToDB.Data
Imports Mivorio.Empresarial.BD

Partial Public Class frm_Email

    ''' <summary>Whether the note e-mails carry the company's trade name (X_ENVIAR_NOME_FANTASIA_EMAIL_NOTA_FISCAL of the system settings).</summary>
    Private ReadOnly Property X_Enviar_Nome_Fantasia_Email_Nota_Fiscal As Boolean
        Get
            Using contexto As New BancoContexto()
                Return contexto.Query(Of Boolean?)("SELECT X_ENVIAR_NOME_FANTASIA_EMAIL_NOTA_FISCAL FROM DBO.TBL_CONFIGURACOES_PADRAO_SISTEMA").FirstOrDefault().GetValueOrDefault()
            End Using
        End Get
    End Property

    ''' <summary>The trade name of the current branch's entity; DBNull when it has none.</summary>
    Private ReadOnly Property Nome_Empresa_Fantasia As Object
        Get
            Using contexto As New BancoContexto()
                Dim nome = contexto.Query(Of String)("SELECT E.DS_FANTASIA FROM DBO.TBL_EMPRESAS_FILIAIS F INNER JOIN DBO.TBL_ENTIDADES E ON E.CD_ENTIDADE = F.CD_ENTIDADE WHERE F.CD_EMPRESA = @empresa AND F.CD_FILIAL = @filial",
                                                     New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("filial", CLng(Codigo_Filial))).FirstOrDefault()
                Return If(nome Is Nothing, CObj(DBNull.Value), nome)
            End Using
        End Get
    End Property

End Class
