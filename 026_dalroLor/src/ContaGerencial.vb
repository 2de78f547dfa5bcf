''' <summary>
''' Ledger accounts of a bill being entered (frm_Financeiro_Titulos_APagar / _AReceber): the debit and
''' credit accounts set for the management account, and those of the registration they fall back to.
''' </summary>
Public Class ContaGerencial
    Public Property Cd_Cta_Credito_Gerencial As String = ""
    Public Property Cd_Cta_Debito_Gerencial As String = ""
    Public Property Cd_Cta_Credito_Cadastro As String = ""
    Public Property Cd_Cta_Debito_Cadastro As String = ""
End Class
