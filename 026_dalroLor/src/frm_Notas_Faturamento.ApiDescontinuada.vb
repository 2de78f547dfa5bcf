' Builds the text of the warning about an unsupported NFS-e issuing configuration. It names the
' two supported methods, the logged-in company and the menu path where the setting is changed. The
' text is returned to the caller rather than displayed here.
Imports System.IO
Imports System.Text
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Entities.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento
Imports Mivorio.Empresarial.Entities.Faturamento.Enumeradores
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.Parametros
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Repositorio.Financeiro
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Servico.DocumentosEdoc
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Private Function RetornarTextoApiDescontinuada() As String
        ' Each AppendLine ends its line with Environment.NewLine, and the bare AppendLine() calls
        ' add the blank lines between paragraphs.
        Dim texto As New StringBuilder
        texto.AppendLine("Atenção: Sua atual configuração de emissão de NFS-e foi descontinuada!!")
        texto.AppendLine()
        texto.AppendLine("Para garantir a conformidade fiscal e adequação às novas regras da reforma tributária,")
        texto.AppendLine("o sistema oferecerá suporte apenas para a emissão de documentos fiscais através dos seguintes métodos:")
        texto.AppendLine()
        texto.AppendLine("- API TecnoSpeed")
        texto.AppendLine("- DocsFiscais")
        texto.AppendLine()
        ' Company code and name are read when the text is built, so the message reflects the
        ' current login.
        texto.AppendLine($"Empresa ({Codigo_Empresa} - {Ds_Empresa_Logada}) está configurada com um método não suportado.")
        texto.AppendLine()
        texto.AppendLine($"Atualize a configuração de emissão de Nota Fiscal de Serviço no caminho NFS-e > Configurações.")
        texto.AppendLine()
        texto.AppendLine($"Dúvidas, entre em contato com nosso suporte para auxílio na configuração.")

        ' The last AppendLine leaves a trailing line break at the end of the returned string.
        Return texto.ToString()
    End Function
End Class
