''' <summary>
''' Opens the fiscal portal page the calling screen asks for, in the browser window: with frm_Nome
''' ending in "_Disponibilidade" the NF-e services availability, in "_WebService" the list of
''' web services, from the customer register the Simples Nacional query, and otherwise the NF-e
''' query (the caller puts the key or CNPJ on the clipboard, to be pasted in the page).
''' </summary>
Public Class frm_Nfe_Consulta
    Inherits frmVisualizacaoWeb

    Protected Overrides Sub OnLoad(e As EventArgs)
        Dim Ds_Chamou As String = frm_Nome & ""
        If Ds_Chamou.EndsWith("_Disponibilidade") Then
            Titulo = "NF-e - Disponibilidade dos Serviços"
            Url = "https://www.nfe.fazenda.gov.br/portal/disponibilidade.aspx"
        ElseIf Ds_Chamou.EndsWith("_WebService") Then
            Titulo = "NF-e - Relação dos Web Services"
            Url = "https://www.nfe.fazenda.gov.br/portal/webServices.aspx"
        ElseIf Ds_Chamou.StartsWith("frm_Clientes") Then
            Titulo = "Consulta Optantes do Simples Nacional"
            Url = "https://consopt.www8.receita.fazenda.gov.br/consultaoptantes"
        Else
            Titulo = "Consulta da NF-e"
            Url = "https://www.nfe.fazenda.gov.br/portal/consultaRecaptcha.aspx?tipoConsulta=completa"
        End If
        MyBase.OnLoad(e)
    End Sub

End Class
