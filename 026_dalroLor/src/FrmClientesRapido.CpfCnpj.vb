Partial Public Class FrmClientesRapido
    ''' <summary>The CPF/CNPJ the calling screen already holds: it fills the CPF/CNPJ box.</summary>
    Public Property CpfCnpj As String
        Get
            Return _cpfCnpj
        End Get
        Set(value As String)
            _cpfCnpj = value
            txtNrCpfCnpj.Text = value
        End Set
    End Property
End Class
