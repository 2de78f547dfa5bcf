''' <summary>The materials' classifications (TBL_MATERIAIS_CLASSIFICACAO): name and notes; the three-column search fills them.</summary>
Public Class frm_Materiais_Classificacao
    Inherits Cadastro_Tabela

    ''' <summary>
    ''' CharacterCasing.Upper turns letters typed into the box into upper case, so classification
    ''' names are stored in capitals.
    ''' </summary>
    Friend WithEvents txt_Classificacao As New TextBox With {.Name = "txt_Classificacao", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents txt_OBS As New TextBox With {.Name = "txt_OBS", .Width = 400, .Height = 60, .Multiline = True}

    Public Sub New()
        ' The table name, its key column CD_CLASSIFICACAO and the description column
        ' DS_CLASSIFICACAO are all handed to the Cadastro_Tabela constructor.
        MyBase.New("Classificação de Materiais", "TBL_MATERIAIS_CLASSIFICACAO", "CD_CLASSIFICACAO", "DS_CLASSIFICACAO")
        ' Each Campo call pairs a caption and a column of the table with the text box that holds
        ' it.
        Campo("Classificação", "DS_CLASSIFICACAO", txt_Classificacao)
        Campo("Observações", "DS_OBS", txt_OBS)
    End Sub
End Class
