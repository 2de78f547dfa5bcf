' Part of the sales simulator form. It sets toolbar and menu images from the main form's shared
' image list. It also loads the pricing rules for the current company and branch into form fields.
' Carregar_Regra_Simulador fills _temRegraSimulador and the two rule strings, then sets
' _regraCarregada. Both methods pass any exception, with the method name, to
' Procedures.Trata_Erros.
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Negocios

Partial Public Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------------
    ' procedimento de carga das imagens
    '---------------------------------------------------------------------------------
    Private Sub Carrega_Imagens()

        Try
            ' fixas do menu
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            ' da tela, menu
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            Me.btn_Limpar.Image = frm_Principal.img_Menus.Images.Item(23)
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)

        Catch ex As Exception
            ' An image index missing from the list jumps here, and the images already assigned
            ' stay.
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carregar_Regra_Simulador()
        Try
            ' The flag is true when at least one rule row exists for the company and branch pair.
            _temRegraSimulador = Busca_Count("TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA",
                                              "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                              "CD_FILIAL = " & Codigo_Filial) > 0

            ' Both strings are cleared first, so a branch with no rule, or a null column, leaves
            ' empty strings rather than earlier values.
            _regraPrecoSugerido = ""
            _regraPrecoMinimoSugerido = ""

            If _temRegraSimulador Then

                ' Both columns are read with the same filter, which also requires CD_ID > 0.
                Dim regraSugerido = Busca_Campo_Tabela(
                 Reflection.MethodInfo.GetCurrentMethod().Name,
                 Me.Name,
                 "DS_REGRA_PRECO_SUGERIDO",
                 "TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA",
                 "CD_ID > 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""
             )
                Dim regraMinimoSugerido = Busca_Campo_Tabela(
                 Reflection.MethodInfo.GetCurrentMethod().Name,
                 Me.Name,
                 "DS_REGRA_PRECO_MINIMO_SUGERIDO",
                 "TBL_EMPRESAS_FILIAIS_REGRA_SIMULADOR_VENDA",
                 "CD_ID > 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", ""
             )

                ' A null column in the database keeps the empty string set above.
                If Not IsDBNull(regraSugerido) Then
                    _regraPrecoSugerido = CStr(regraSugerido)
                End If

                If Not IsDBNull(regraMinimoSugerido) Then
                    _regraPrecoMinimoSugerido = CStr(regraMinimoSugerido)
                End If

            End If

            ' This line is reached only when no exception occurred. If a query fails,
            ' _regraCarregada keeps its earlier value.
            _regraCarregada = True
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name,
                                        Me.Name, Nothing)
        End Try
    End Sub

End Class
