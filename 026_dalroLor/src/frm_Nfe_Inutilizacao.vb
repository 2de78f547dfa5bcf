' Load shows the current branch and year, and btn_Filial_Click opens the branch search.
' btn_Inutilizar_Click validates the fields, reduces the CNPJ to digits, ensures a certificate
' name is chosen and builds the 41-digit Id. It then asks the nfe object to build, sign and send
' the request, in that order. Success is judged only by Codigo_Pesquisado, which is reset to 0
' before sending.
Imports System.Reflection

''' <summary>
''' Voids a range of NF-e numbers (inutilização): builds the inutNFe request of the branch's
''' CNPJ, signs it and sends it to the voiding service. The return reader records an accepted
''' range in TBL_NFE_INUTILIZADAS (with txt_Justificativa) and sets Codigo_Pesquisado, shown in
''' lbl_Cod.
''' </summary>
Public Class frm_Nfe_Inutilizacao

    Private Sub frm_Nfe_Inutilizacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The screen starts on the logged-in branch, and its description is looked up by
            ' number.
            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Val(ed_Filial.Text), "", "")
            txt_Ano.Text = Year(Now)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Name
            Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Inutilizar_Click(sender As Object, e As EventArgs) Handles btn_Inutilizar.Click
        Try
            ' The year must be exactly 4 characters because its last two go into the Id. The other
            ' fields only need to be numeric.
            If Not IsNumeric(ed_Filial.Text) OrElse Len(txt_Ano.Text) <> 4 OrElse Not IsNumeric(txt_Modelo.Text) OrElse Not IsNumeric(txt_Serie.Text) OrElse
               Not IsNumeric(txt_NrInicial.Text) OrElse Not IsNumeric(txt_NrFinal.Text) Then
                MsgBox("Informe Filial, Ano, Modelo, Série e a Numeração Inicial e Final.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Values are compared as numbers, so a start of 9 and an end of 10 is accepted.
            If CLng(txt_NrInicial.Text) > CLng(txt_NrFinal.Text) Then
                MsgBox("A Numeração Inicial Deve ser Menor ou Igual à Final.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' Length is counted after trimming, so surrounding spaces do not help a short
            ' justification pass.
            If Len(Trim(txt_Justificativa.Text)) < 15 Then
                MsgBox("A Justificativa Deve Conter no Mínimo 15 Caracteres!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma a Inutilização da Numeração Informada?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' The stored CNPJ may be formatted. Dots, slash and dash are removed, e.g.
            ' 12.345.678/0001-90 becomes 12345678000190, which is then left-padded to 14 digits.
            Dim Nr_CNPJ As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & CLng(ed_Filial.Text), "", "") & ""
            Nr_CNPJ = Replace(Replace(Replace(Nr_CNPJ, ".", ""), "/", ""), "-", "")

            Dim objNFe As New nfe
            ' A certificate name already held in Variaveis is reused. Otherwise one is chosen, and
            ' an empty choice ends the action silently.
            If Trim(Variaveis.Ds_Nome_Certificado) = "" Then
                Variaveis.Ds_Nome_Certificado = objNFe.Busca_Nome_X509()
                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then Exit Sub
            End If

            ' Id of the layout: cUF, year (2), CNPJ (14), model, series (3), first and last number (9).
            Dim Nr_Id As String = Format(objNFe.UF_N(frm_Principal.st_UF.Text), "00") & Mid(txt_Ano.Text, 3, 2) & Nr_CNPJ.PadLeft(14, "0"c) &
                                  Format(CInt(txt_Modelo.Text), "00") & Format(CInt(txt_Serie.Text), "000") &
                                  Format(CLng(txt_NrInicial.Text), "000000000") & Format(CLng(txt_NrFinal.Text), "000000000")

            ' Resetting Codigo_Pesquisado keeps a value from an earlier action from being taken as
            ' success. In the Id above, model 55, series 1 and numbers 10 to 12 end it with
            ' 55001000000010000000012.
            Me.Cursor = Cursors.WaitCursor
            Codigo_Pesquisado = 0
            objNFe.XML_Inutilizacao(Nr_Id, Nr_CNPJ)
            ' If signing returns an empty string, nothing is sent and no message appears.
            If objNFe.Assinar(Nr_Id, "4", Variaveis.Ds_Nome_Certificado, "Inutilizadas") <> "" Then
                objNFe.WS_Inutilizacao_NFE(Variaveis.Ds_Nome_Certificado, objNFe.WS_Endereco("NfeInutilizacao", Nothing, 0), Nr_Id, 0)
            End If
            ' The cursor is restored here and also in the Catch.
            Me.Cursor = Cursors.Default

            ' Val accepts Codigo_Pesquisado whether it holds a number or text. Any positive value
            ' is shown and confirms the range.
            If Val(Codigo_Pesquisado) > 0 Then
                lbl_Cod.Text = Codigo_Pesquisado
                MsgBox("Numeração Inutilizada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
