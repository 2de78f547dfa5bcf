Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The kinds of field the focus helpers take: ComFocus shows the hint alone (TituloAjuda) or
    ''' with the search key (TituloPesquisa); SemFocus takes a search field (Pesquisa) or any other
    ''' field (NaoPesquisa).
    ''' </summary>
    Private Const TituloAjuda As Integer = 0
    Private Const TituloPesquisa As Integer = 1
    Private Const Pesquisa As Byte = 1
    Private Const NaoPesquisa As Byte = 2

End Class
