' Builds an NF-e access key by zero-padding the issuer, date, model, series and number fields and
' concatenating them. It then adds the emission type and a cNF code derived from CodigoLancamento,
' and appends a modulo-11 check digit. The key is returned, and DV and cNF are also handed back
' through ByRef.
#Region "Imports"

Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates

#End Region

Partial Public Class nfe

#Region "Chave Acesso NF-e 3.10"

    Public Function ChaveAcesso_NFE_3_10(ByVal Nr_UF As String, ByVal Nr_Ano As String, ByVal Nr_Mes As String, ByVal Nr_CNPJ As String, ByVal Nr_Modelo As String, ByVal Nr_Serie As String, ByVal Nr_Documento As String, ByVal Tipo_Emissao As String, ByRef DV As String, ByRef cNF As String, ByVal CodigoLancamento As Long) As String

        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Chave NF-e."
            ' DoEvents lets the status bar repaint before the key is built.
            System.Windows.Forms.Application.DoEvents()

            Dim Chave As String
            Dim nUF As Long
            Dim nAno As Long
            Dim nMes As Long
            Dim nCNPJ As Long
            Dim nMod As Long
            Dim nSerie As Long
            Dim nNF As Long
            Dim nF As Long

            ' Long.Parse throws on empty or non-numeric text, which sends control to the Catch
            ' block.
            nUF = Long.Parse(Nr_UF)
            nAno = Long.Parse(Nr_Ano)
            nMes = Long.Parse(Nr_Mes)
            nCNPJ = Long.Parse(Nr_CNPJ)
            nMod = Long.Parse(Nr_Modelo)
            nSerie = Long.Parse(Nr_Serie)
            nNF = Long.Parse(Nr_Documento)
            nF = Long.Parse(Tipo_Emissao)

            ' Compared as text, so "062" takes this branch; the other branch uses a 7-digit cNF
            ' prefixed with "0".
            If Nr_Modelo <> "62" Then

                cNF = Funcoes.ObterNumeroCriptografado(CStr(CodigoLancamento), 8, "")

                ' Fixed widths are 2+2+2+14+2+3+9 digits, for example series 1 becomes "001"; nF
                ' is appended unpadded.
                Chave = String.Format("{0:00}", nUF) + String.Format("{0:00}", nAno) + String.Format("{0:00}", nMes) + _
                        String.Format("{0:00000000000000}", nCNPJ) + String.Format("{0:00}", nMod) + String.Format("{0:000}", nSerie) + _
                        String.Format("{0:000000000}", nNF) & nF & cNF

            Else

                cNF = Funcoes.ObterNumeroCriptografado(CStr(CodigoLancamento), 7, "")

                Chave = String.Format("{0:00}", nUF) + String.Format("{0:00}", nAno) + String.Format("{0:00}", nMes) + _
                        String.Format("{0:00000000000000}", nCNPJ) + String.Format("{0:00}", nMod) + String.Format("{0:000}", nSerie) + _
                        String.Format("{0:000000000}", nNF) & nF & "0" & cNF

            End If

            ' DigitoModulo11 runs on the key before DV is appended.
            DV = DigitoModulo11(Chave)
            Chave = Chave + DV

            frm_Principal.st_Status.Text = "Pronto."

            Return Chave

        Catch Ex As Exception

            ' After reporting, the function falls through and returns Nothing.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

        End Try

    End Function

#End Region

End Class
