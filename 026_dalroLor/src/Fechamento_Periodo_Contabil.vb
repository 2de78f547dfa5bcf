' Plain data holder with no behavior: two integer codes, a start date, an end date and a boolean
' flag.
Imports Mivorio.Empresarial.Infra.BD

Public Class Fechamento_Periodo_Contabil
    Public Cd_Empresa As Integer
    Public Cd_Filial As Integer
    Public X_Periodo_Fechado As Boolean
    Public Dt_Inicio As Date
    Public Dt_Fim As Date
End Class
