' Adds a nested class holding two public integer fields to the form.
Imports System.Data.SqlClient

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend limits use to this assembly; NotInheritable blocks subclassing.
    ''' </summary>
    Friend NotInheritable Class ro
        Public dsa, dsb As Integer
    End Class

End Class
