' Fills filtrosData with pairs of date-filter labels and column names for the report mode in use,
' either receivables with or without cost centre, receivables with interest, or receipts, and
' gives the toolbar its images from the main form's shared image list. Each filler clears the
' collection first, so the last one called decides which date choices exist.
Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    Private Sub preencherDictionaryCR(isCentroCusto As Boolean)
        ' Clearing first means switching report mode replaces the earlier choices instead of
        ' adding to them.
        filtrosData.Clear()
        ' Only the non-cost-centre branch adds the status date DT_ATUALIZOU_SITUACAO; both
        ' branches share the other four.
        If isCentroCusto Then
            filtrosData.Add("Data de Vencimento", "DT_VENCIMENTO")
            filtrosData.Add("Data de Emissão", "DT_EMISSAO")
            filtrosData.Add("Data de Lançamento", "DT_LANCAMENTO")
            filtrosData.Add("Data de Competência", "DT_COMPETENCIA")
        Else
            filtrosData.Add("Data de Vencimento", "DT_VENCIMENTO")
            filtrosData.Add("Data de Emissão", "DT_EMISSAO")
            filtrosData.Add("Data de Lançamento", "DT_LANCAMENTO")
            filtrosData.Add("Data de Situação", "DT_ATUALIZOU_SITUACAO")
            filtrosData.Add("Data de Competência", "DT_COMPETENCIA")
        End If
    End Sub

    Private Sub preencherDictionaryCrJuros()
        filtrosData.Clear()
        filtrosData.Add("Data de Vencimento", "DT_VENCIMENTO")
        filtrosData.Add("Data de Emissão", "DT_EMISSAO")
        filtrosData.Add("Data de Lançamento", "DT_LANCAMENTO")
        filtrosData.Add("Data de Competência", "DT_COMPETENCIA")
    End Sub

    Private Sub preencherDictionaryRecebimentos()
        filtrosData.Clear()
        filtrosData.Add("Data de Recebimento", "DT_RECEBIMENTO")
        filtrosData.Add("Data de Emissão", "DT_EMISSAO")
        filtrosData.Add("Data de Vencimento", "DT_VENCIMENTO")
    End Sub

    Private Sub Carrega_Imagens()

        Try

            ' If any image index is out of range, the buttons after it keep no image and the error
            ' goes to Trata_Erros with this method's name.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Abrir_Programa.Image = frm_Principal.img_Menus.Images(145)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine &
                   "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
