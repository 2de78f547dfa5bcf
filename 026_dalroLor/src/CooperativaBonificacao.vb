''' <summary>
''' A sales note picked on frm_Financeiro_Cooperativa_Bonificacao for the co-op bonus: the note,
''' its customer, its total quantity and its value.
''' </summary>
Public Class CooperativaBonificacao
    Public Property codNota As Integer
    Public Property nrNota As Integer
    Public Property codEntidade As Integer
    Public Property descEntidade As String
    Public Property qtdTotal As Integer
    Public Property valorTotal As Decimal
End Class
