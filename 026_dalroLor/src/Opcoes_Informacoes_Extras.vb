''' <summary>
''' Options of Set_Informacoes_Extras, which shows on a screen the extra information of the record
''' it loaded (its data origin, CD_ORIGEM_DADOS). The screens pass True to show it.
''' </summary>
Public Class Opcoes_Informacoes_Extras

    Public X_Informacoes As Boolean = False

    Public Sub New(Optional ByVal informacoes As Boolean = False)
        X_Informacoes = informacoes
    End Sub

End Class
