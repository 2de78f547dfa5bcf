' Builds the NF-e access key for the invoice whose code is typed and stores it. Localizar reloads
' the record, and the key fields are then gathered: state code, two-digit year and month of the
' base date, the issuer tax id without punctuation, fixed model 55, three-digit series, number and
' emission type. These go to nfe.ChaveAcesso_NFE_3_10, and the result is recorded as type "NFV"
' for the entry shown in lbl_Cod.
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DocumentoExterno.DUIMP
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.TalsaRo
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Utilitarios
Imports System.Runtime.InteropServices

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    Public Sub Obter_ChaveAcesso_NFE()
        Try
            ' Codigo_Pesquisado must be set before Localizar so that TbNotaFaturamento holds this
            ' code's row, which the fields below read.
            Variaveis.Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()

            Dim OB_NFE As New nfe

            ' The server clock is the default base date; with retroactive entry the typed emission
            ' date is used, so the key's year and month match the invoice.
            Dim Data_Base As DateTime = Busca_DataHora_Servidor(1)
            If X_Digitacao_Retroativa Then
                Data_Base = txt_DtEmissao.Text
            End If

            Dim Dados_Empresa As Object = TbNotaFaturamento("NR_CPFCNPJ_FILIAL").Value

            Dados_Empresa = Replace(Replace(Replace(CStr(Dados_Empresa), ".", ""), "/", ""), "-", "")

            Dim Codigo_UF As String = OB_NFE.UF_N(frm_Principal.st_UF.Text)
            ' For 2024, Mid from position 3 with length 2 gives "24"; the month is a plain number
            ' such as "3", with no leading zero.
            Dim Ano As String = Mid(DateAndTime.Year(Data_Base), 3, 2)
            Dim Mes As String = DateAndTime.Month(Data_Base)
            Dim CPF_CNPJ As String = Dados_Empresa
            Dim Modelo As String = "55"
            ' Series is formatted to three digits, for example 1 becomes "001".
            Dim Serie As String = Format(CDbl(TbNotaFaturamento("NR_SERIE_DANFE").Value), "000")
            Dim Numero_NF As String = ed_Documento.Text
            Dim Tipo_Emissao As String = txt_Tipo_NFe.Text

            Dim Chave_Acesso As String
            Chave_Acesso = OB_NFE.ChaveAcesso_NFE_3_10(Codigo_UF, Ano, Mes, CPF_CNPJ, Modelo, Serie, Numero_NF, Tipo_Emissao, "", "", ToLong(txt_Codigo.Text))

            Call Grava_Chave_Acesso_NF("NFV", Chave_Acesso, lbl_Cod.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
