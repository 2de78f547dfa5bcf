' Supplies two helpers for the entity search form: one assigns icons from the main form's image
' list to the navigation bar and buttons, and one checks the search text as a CPF or CNPJ and
' rewrites it in its punctuated form. Both send any exception to Trata_Erros along with the
' current method's name. Verifica_CNPJ reads and writes txt_Texto directly, so the caller sees the
' reformatted text in that box.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Utilitarios
Imports dalroLor.Procedures
Partial Public Class frm_PesqEntidades
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Icons are picked by fixed index from frm_Principal.img_Menus, so that image list must
    ''' already hold at least 114 images; a missing index raises an exception that ends up in
    ''' Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_MultiSelecao.Image = frm_Principal.img_Menus.Images(11)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btnConfigurarColunasGrid.Image = frm_Principal.img_Menus.Images(113)
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only after a successful check. A wrong length or an exception leaves the
    ''' Boolean result at its default of False. On failure the box keeps the digits-only text,
    ''' without its punctuation.
    ''' </summary>
    Private Function Verifica_CNPJ() As Boolean
        Try
            ' Stripping dots, the slash and the dash first lets both masked and bare input be
            ' classified by digit count alone: 11 for CPF, 14 for CNPJ.
            txt_Texto.Text = Replace(txt_Texto.Text, ".", "")
            txt_Texto.Text = Replace(txt_Texto.Text, "/", "")
            txt_Texto.Text = Replace(txt_Texto.Text, "-", "")

            If Len(txt_Texto.Text) <> 14 And Len(txt_Texto.Text) <> 11 Then
                MsgBox("Informe um CNPJ ou CPF Válido..", MsgBoxStyle.Critical, My.Application.Info.Title)
            Else
                If Len(txt_Texto.Text) = 11 Then
                    If Funcoes.CPF_Valido(txt_Texto.Text) = True Then
                        ' For example, 12345678901 becomes 123.456.789-01, taken from positions
                        ' 1-3, 4-6, 7-9 and 10-11.
                        txt_Texto.Text = Mid(txt_Texto.Text, 1, 3) & "." & Mid(txt_Texto.Text, 4, 3) & "." & Mid(txt_Texto.Text, 7, 3) & "-" & Mid(txt_Texto.Text, 10, 2)
                        Verifica_CNPJ = True
                    Else
                        MsgBox("O Número " & txt_Texto.Text & " é um CPF Informado é Inválido.", MsgBoxStyle.Critical, My.Application.Info.Title)
                        Verifica_CNPJ = False
                    End If
                    ' Leaving here keeps the 11-digit case out of the 14-digit branch below.
                    Exit Function
                End If

                If Len(txt_Texto.Text) = 14 Then
                    ' A value of all zeros is accepted without check-digit validation and masked
                    ' as 00.000.000/0000-00.
                    If txt_Texto.Text = "00000000000000" Then
                        txt_Texto.Text = Mid(txt_Texto.Text, 1, 2) & "." & Mid(txt_Texto.Text, 3, 3) & "." & Mid(txt_Texto.Text, 6, 3) & "/" & Mid(txt_Texto.Text, 9, 4) & "-" & Mid(txt_Texto.Text, 13, 2)
                        Verifica_CNPJ = True
                    Else
                        If UtilitarioTexto.CnpjValido(txt_Texto.Text) = True Then
                            ' For example, 11222333000181 becomes 11.222.333/0001-81, taken from
                            ' positions 1-2, 3-5, 6-8, 9-12 and 13-14.
                            txt_Texto.Text = Mid(txt_Texto.Text, 1, 2) & "." & Mid(txt_Texto.Text, 3, 3) & "." & Mid(txt_Texto.Text, 6, 3) & "/" & Mid(txt_Texto.Text, 9, 4) & "-" & Mid(txt_Texto.Text, 13, 2)
                            Verifica_CNPJ = True
                        Else
                            MsgBox("O Número " & txt_Texto.Text & " é um CNPJ Informado é Inválido.", MsgBoxStyle.Critical, My.Application.Info.Title)
                            Verifica_CNPJ = False
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message() & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
End Class
