Namespace Delegates

    ''' <summary>
    ''' The commands of Controla_Botoes in the configuration screens: 1 new record, 3 editing,
    ''' 4 browsing (after a search, a save or a cancellation).
    ''' </summary>
    Public Enum Botoes As Byte
        Novo = 1
        Editar = 3
        Cancelar = 4
    End Enum

End Namespace
