''' <summary>The contacts (SEL_ENTIDADES_CONTATOS) of the opener's customer; the chosen one goes to its txt_Contato / lbl_Contato.</summary>
Public Class frm_Pesq_Contatos
    Inherits Pesquisa_Lista

    Public Sub New()
        ' The key and description column names match the first two columns the query in Consulta
        ' selects.
        MyBase.New("Pesquisa de Contatos", "CD_CONTATO", "DS_CONTATO")
    End Sub

    Protected Overrides ReadOnly Property Campo_Destino As String
        Get
            Return "Contato"
        End Get
    End Property

    Protected Overrides Function Consulta(ByRef Valores As List(Of Object)) As String
        ' When none of the listed fields on the opening screen gives a code, the empty result
        ' makes Consulta return Nothing instead of a query.
        Dim Entidade = Valor_Chamou("txt_Cliente", "ed_Cliente", "txt_Entidade", "ed_Entidade", "lbl_Cod")
        If Entidade = "" Then Return Nothing
        ' This fills the single ? placeholder. CLng throws if the opener's field holds non-numeric
        ' text.
        Valores.Add(CLng(Entidade))
        Return "SELECT CD_CONTATO, DS_CONTATO, NR_DDD, NR_TELEFONE, DS_EMAIL, DS_OBS FROM DBO.SEL_ENTIDADES_CONTATOS WHERE CD_ENTIDADE = ? ORDER BY DS_CONTATO"
    End Function
End Class
