' Turns the measures typed into this dialog into a quantity for the item-entry form that opened
' it, then closes the dialog. One click handler picks a mode from the first true flag among
' X_Metro_Cubico, X_Metro_Quadrado, X_Metro_Linear and X_Quantidade_Peso. Within that mode, the
' string frm_Chamou picks which target form's fields receive the result. Depending on mode and
' target, the handler writes the quantity, sometimes a total value, area properties and labels,
' and an observation text that records the measures used. Afterwards the raw inputs are copied
' into the shared Metragem object with Atualizar set, so other code can read the last accepted
' measures.
Imports Mivorio.Empresarial.Utilitarios.Funcoes
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD.Variaveis

Partial Public Class frm_Calcular_Metros_Cubicos
    Inherits Form

    ''' <summary>
    ''' Does the whole calculation for the dialog. The mode flags are tested in order and only the
    ''' first true one runs, so a product flagged for both cubic and square metres is treated as
    ''' cubic. If no flag is true, no target form is touched, but Metragem is still filled and the
    ''' dialog still closes. The text fields are mixed with numbers through late-bound conversion,
    ''' so each one read in the chosen branch must hold numeric text.
    ''' </summary>
    Private Sub cmd_Calcular_Calcular_Click(sender As Object, e As EventArgs) Handles cmd_Calcular.Click
        ' An exception jumps to the Catch before Metragem is updated and before Close, so the
        ' dialog stays open. Target fields already assigned before the failing line keep their new
        ' values.
        Try

            ' Runs before any field is read, so every calculation below sees the text as
            ' Formata_Campos leaves it.
            Call Formata_Campos()

            ' The area-served suffix is built once and appended to several square-metre
            ' observation texts. When xRealizarCalculoAreaTotal is off it adds nothing.
            Dim observacaoQuantidade As String = If(xRealizarCalculoAreaTotal = True, $", Área Atendida = {txt_NrAreaAtendida.Text} (M²)", "")
            ' A zero weight index would zero every cubic result, so zero is replaced by 1. With
            ' the index at 0, the cubic result is the plain volume.
            Dim IndicePeso As Double = If(txt_NrIndicePeso.Text = 0, 1, CDbl(txt_NrIndicePeso.Text))

            ' Cubic mode takes length in metres, width in centimetres (/100) and thickness in
            ' millimetres (/1000), so the product is in cubic metres. Example: length 2, width 30,
            ' thickness 25, quantity 4, index 1 gives 2 × 0.3 × 0.025 × 4 = 0.06.
            If X_Metro_Cubico Then
                ' frm_Chamou must exactly match one of the form names below. Any other value falls
                ' through with no target update, but the dialog still closes.
                Select Case frm_Chamou
                    Case "frm_Notas_Faturamento_Itens"
                        ' The Double product is written into the quantity box as text, using the
                        ' current culture's number format.
                        dalroLor.frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        ' A blank or whitespace-only observation is replaced outright. Otherwise
                        ' the measures are appended after a space, so earlier notes are kept.
                        If Trim(dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text) <> "" Then
                            ' Uses the typed fields, not the converted values, so the note shows
                            ' width in CM and thickness in MM as the user entered them. The weight
                            ' index also appears as typed, even when 0 was replaced by 1 in the
                            ' calculation.
                            dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text = dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Pedidos_Itens"
                        ' Same cubic formula and observation handling as the previous target.
                        dalroLor.frm_Pedidos_Itens.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        If Trim(dalroLor.frm_Pedidos_Itens.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Pedidos_Itens.txt_OBS.Text = dalroLor.frm_Pedidos_Itens.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Pedidos_Itens.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Pedidos_Rapido"
                        ' The quantity is written through My.Forms, while the observation lines
                        ' below go through dalroLor.
                        My.Forms.frm_Pedidos_Rapido.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        If Trim(dalroLor.frm_Pedidos_Rapido.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Pedidos_Rapido.txt_OBS.Text = dalroLor.frm_Pedidos_Rapido.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Pedidos_Rapido.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Pedidos_Balcao"
                        ' Same formula. The observation lines below follow the blank-or-append
                        ' rule.
                        dalroLor.frm_Pedidos_Balcao.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        If Trim(dalroLor.frm_Pedidos_Balcao.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Pedidos_Balcao.txt_OBS.Text = dalroLor.frm_Pedidos_Balcao.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Pedidos_Balcao.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Orcamentos_Itens"
                        ' Same cubic formula and observation rule for the budget items form.
                        dalroLor.frm_Orcamentos_Itens.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        If Trim(dalroLor.frm_Orcamentos_Itens.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Orcamentos_Itens.txt_OBS.Text = dalroLor.frm_Orcamentos_Itens.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Orcamentos_Itens.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Orcamentos_Balcao"
                        ' Only the quantity is set for this target. Its observation is left
                        ' untouched in cubic mode.
                        dalroLor.frm_Orcamentos_Balcao.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))

                    Case "frm_Outras_Notas_Itens"
                        ' Same formula and observation rule as the other item forms.
                        dalroLor.frm_Outras_Notas_Itens.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        If Trim(dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text = dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Orcamentos_Servicos"
                        ' Same formula and observation rule for the service budget form.
                        dalroLor.frm_Orcamentos_Servicos.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        If Trim(dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text = dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Notas_Faturamento_Servicos"
                        ' On service-type targets with area-total calculation on, the typed
                        ' quantity is passed through unchanged and the cubic formula is skipped.
                        ' The observation below is written either way.
                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Notas_Faturamento_Servicos.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            ' Without area-total calculation, the same volume formula as the item
                            ' forms applies.
                            dalroLor.frm_Notas_Faturamento_Servicos.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        End If

                        If Trim(dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text = dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Outras_Notas_Servicos"
                        ' Same area-total switch as the previous service form.
                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Outras_Notas_Servicos.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Outras_Notas_Servicos.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        End If

                        If Trim(dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text = dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Pedidos_Servicos"
                        ' Same area-total switch for the order services form.
                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Pedidos_Servicos.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Pedidos_Servicos.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        End If

                        If Trim(dalroLor.frm_Pedidos_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Pedidos_Servicos.txt_OBS.Text = dalroLor.frm_Pedidos_Servicos.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Pedidos_Servicos.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    ' This target is reached through its default form instance instead of the
                    ' dalroLor prefix, but it follows the same area-total switch and observation
                    ' rule.
                    Case "frm_Ordem_Servico_Produtos"
                        If xRealizarCalculoAreaTotal Then
                            frm_Ordem_Servico_Produtos.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            frm_Ordem_Servico_Produtos.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        End If

                        If Trim(frm_Ordem_Servico_Produtos.txt_OBS.Text) <> "" Then
                            frm_Ordem_Servico_Produtos.txt_OBS.Text = frm_Ordem_Servico_Produtos.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            frm_Ordem_Servico_Produtos.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                    Case "frm_Notas_Faturamento_Simplificado"
                        ' Last cubic target, with the same area-total switch.
                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Notas_Faturamento_Simplificado.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Notas_Faturamento_Simplificado.txt_NrQuantidade.Text = (txt_NrComprimento.Text) * ((txt_NrLargura.Text / 100) * (txt_NrEspessura.Text / 1000) * (txt_NrQuantidade.Text) * (IndicePeso))
                        End If

                        If Trim(dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text = dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text & " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        Else
                            dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text = "Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS), Largura = " & txt_NrLargura.Text & " (CM), Espessura = " & txt_NrEspessura.Text & " (MM), Peso = " & txt_NrIndicePeso.Text
                        End If

                End Select
            ElseIf X_Metro_Quadrado Then
                ' Both start as the typed text. They are replaced only when a product minimum is
                ' above zero, so a minimum of 0 leaves them as typed strings. They are later
                ' multiplied through late-bound conversion.
                Dim nrAltura As String = txt_NrAltura.Text
                Dim nrLargura As String = txt_NrLargura.Text
                ' Set when any dimension or area is raised to a product minimum. Only the two
                ' service-form branches read it to show their warning.
                Dim flagPersonalizado As Boolean = False
                ' Per-branch setting that chooses between two area rules. When on, the result is
                ' the total area (height × width × quantity) and the typed boxes keep the user's
                ' values. When off, the quantity stays as typed, the single-piece area is used,
                ' and the text boxes are overwritten with the minimums.
                Dim personalizado As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_CALCULAR_QUANTIDADE_METRAGEM FROM TBL_NOTAS_FATURAMENTO_CONFIGURACOES WHERE TBL_NOTAS_FATURAMENTO_CONFIGURACOES.CD_FILIAL = {Variaveis.Codigo_Filial}", False, False)

                ' Nr_Altura_Minima of 0 or less disables the height check entirely.
                If Nr_Altura_Minima > 0 Then
                    If CDbl(txt_NrAltura.Text) < Nr_Altura_Minima Then
                        ' The raised height is used for the calculation even when the box keeps
                        ' the smaller typed value. This is why later observations can show a
                        ' smaller height than the one that was charged.
                        nrAltura = Nr_Altura_Minima
                        ' Only the non-custom rule writes the minimum back into the visible box.
                        If personalizado = False Then
                            txt_NrAltura.Text = Nr_Altura_Minima
                        End If
                        flagPersonalizado = True
                    Else
                        ' Stores the parsed number back into the String variable. It is converted
                        ' again wherever it is multiplied.
                        nrAltura = CDbl(txt_NrAltura.Text)
                    End If
                End If

                ' Same clamp for width, using Nr_Largura_Minima. A minimum of 0 or less skips it.
                If Nr_Largura_Minima > 0 Then
                    If CDbl(txt_NrLargura.Text) < Nr_Largura_Minima Then
                        nrLargura = Nr_Largura_Minima
                        If personalizado = False Then
                            txt_NrLargura.Text = Nr_Largura_Minima
                        End If
                        flagPersonalizado = True
                    Else
                        nrLargura = CDbl(txt_NrLargura.Text)
                    End If
                End If

                ' Example with height 1 and width 2 after clamping, and quantity 3: custom rule
                ' gives 1 × 2 × 3 = 6; the other rule keeps 3.
                Dim nrMetroQuadrado As Decimal = If(personalizado, nrAltura * nrLargura * txt_NrQuantidade.Text, CDbl(txt_NrQuantidade.Text))
                ' Continuing the example: custom rule gives 6, the total area; the other rule
                ' gives 2, the area of one piece. This value is what gets compared with
                ' Nr_Metro_Quadrado_Minimo below.
                Dim metroQuadradoCalculado As Decimal = If(personalizado, nrMetroQuadrado, nrLargura * nrAltura)

                ' Each target below handles the minimum area its own way. Some warn and may abort,
                ' some clamp silently, and the last two service forms do not check it at all.
                Select Case frm_Chamou
                    Case "frm_Notas_Faturamento_Itens"
                        ' The warning is shown before anything is written to the target. When
                        ' VerificarCampoCalculaQuantidadeMetragem returns True, the handler exits:
                        ' the target, Metragem and the dialog all stay as they are.
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            If VerificarCampoCalculaQuantidadeMetragem() Then Exit Sub
                        End If

                        ' With area-total calculation on, the quantity typed here is passed on
                        ' unchanged.
                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            ' Otherwise the quantity is the total area under the custom rule, or
                            ' the typed quantity under the other rule.
                            dalroLor.frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text = nrMetroQuadrado
                        End If

                        ' The target receives the larger of the calculated area and the product
                        ' minimum. Example: calculated 0.8 with minimum 1 sends 1.
                        dalroLor.frm_Notas_Faturamento_Itens.MetroQuadradoCalculado = If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo, metroQuadradoCalculado)

                        ' When appending to an existing note, the raw calculated area is written
                        ' even if it is below the minimum. Only a fresh note shows the minimum and
                        ' the extra text from MensagemObservacaoInferiorMinimo.
                        If Trim(dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text = dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text & " Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A) = " & metroQuadradoCalculado & observacaoQuantidade
                        Else
                            ' A fresh note below the minimum shows the minimum value, a line
                            ' break, and the text from MensagemObservacaoInferiorMinimo, followed
                            ' by the area-served suffix.
                            dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A) = " & If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo & Environment.NewLine & MensagemObservacaoInferiorMinimo(), metroQuadradoCalculado) & observacaoQuantidade
                        End If

                    ' Same warning and exit rule as the item invoice form.
                    Case "frm_Notas_Faturamento_Simplificado"
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            If VerificarCampoCalculaQuantidadeMetragem() Then Exit Sub
                        End If

                        ' A single If expression chooses between the typed quantity and
                        ' nrMetroQuadrado. This target gets no MetroQuadradoCalculado property.
                        dalroLor.frm_Notas_Faturamento_Simplificado.txt_NrQuantidade.Text = If(xRealizarCalculoAreaTotal, txt_NrQuantidade.Text, nrMetroQuadrado)

                        ' Unlike the other targets, this one puts a space before the area-served
                        ' suffix.
                        If Trim(dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= $" Largura = {txt_NrLargura.Text} (L), Altura = {txt_NrAltura.Text}(A) = {metroQuadradoCalculado} {observacaoQuantidade}"
                        Else
                            dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text = $"Largura = {txt_NrLargura.Text} (L), Altura = {txt_NrAltura.Text}(A) = {If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo & Environment.NewLine & MensagemObservacaoInferiorMinimo(), metroQuadradoCalculado)} {observacaoQuantidade}"
                        End If

                    ' Same warning and exit check, then the observation is overwritten rather than
                    ' appended.
                    Case "frm_Pedidos_Itens"
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            If VerificarCampoCalculaQuantidadeMetragem() Then Exit Sub
                        End If

                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Pedidos_Itens.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Pedidos_Itens.txt_NrQuantidade.Text = nrMetroQuadrado
                        End If

                        ' The observation is always replaced here, so any earlier note on this
                        ' item is lost.
                        dalroLor.frm_Pedidos_Itens.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A) = " & If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo & Environment.NewLine & MensagemObservacaoInferiorMinimo(), metroQuadradoCalculado) & observacaoQuantidade
                        ' The area passed on is never below the product minimum.
                        dalroLor.frm_Pedidos_Itens.MetroQuadradoCalculado = If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo, metroQuadradoCalculado)
                        dalroLor.frm_Pedidos_Itens.lbl_NrAltura.Text = txt_NrAltura.Text
                        dalroLor.frm_Pedidos_Itens.lbl_NrLargura.Text = txt_NrLargura.Text
                        ' The label gets the area of one piece from the clamped dimensions,
                        ' whatever the custom setting. Example: 1.5 × 0.4 = 0.6.
                        dalroLor.frm_Pedidos_Itens.lbl_NrMetro_Quadrado.Text = nrLargura * nrAltura
                        ' With a minimum of 1, the 0.6 label becomes 1, and the target also stores
                        ' the minimum so it can use it later.
                        If Nr_Metro_Quadrado_Minimo > 0 AndAlso CDbl(dalroLor.frm_Pedidos_Itens.lbl_NrMetro_Quadrado.Text) < Nr_Metro_Quadrado_Minimo Then
                            dalroLor.frm_Pedidos_Itens.lbl_NrMetro_Quadrado.Text = Nr_Metro_Quadrado_Minimo
                            dalroLor.frm_Pedidos_Itens.Nr_Metro_Quadrado_Minimo_Produto = Nr_Metro_Quadrado_Minimo
                        End If

                    ' Same warning and exit check for the quick order form.
                    Case "frm_Pedidos_Rapido"
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            If VerificarCampoCalculaQuantidadeMetragem() Then Exit Sub
                        End If

                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Pedidos_Rapido.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Pedidos_Rapido.txt_NrQuantidade.Text = nrMetroQuadrado
                        End If

                        ' This note carries no area value. The line break and the
                        ' MensagemObservacaoInferiorMinimo text are added only when the calculated
                        ' area is below the minimum.
                        dalroLor.frm_Pedidos_Rapido.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)" & If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Environment.NewLine & MensagemObservacaoInferiorMinimo(), "") & observacaoQuantidade
                        ' Clamped to the minimum, as on the other order targets.
                        dalroLor.frm_Pedidos_Rapido.MetroQuadradoCalculado = If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo, metroQuadradoCalculado)

                    ' Same warning and exit check for the counter order form.
                    Case "frm_Pedidos_Balcao"
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            If VerificarCampoCalculaQuantidadeMetragem() Then Exit Sub
                        End If

                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Pedidos_Balcao.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Pedidos_Balcao.txt_NrQuantidade.Text = nrMetroQuadrado
                        End If

                        ' The observation is overwritten, and it shows the area only through the
                        ' below-minimum message.
                        dalroLor.frm_Pedidos_Balcao.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)" & If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Environment.NewLine & MensagemObservacaoInferiorMinimo(), "") & observacaoQuantidade
                        dalroLor.frm_Pedidos_Balcao.MetroQuadradoCalculado = If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo, metroQuadradoCalculado)
                        ' Height and width are passed as the text in the boxes. Under the
                        ' non-custom rule the boxes were already raised to the minimums, so these
                        ' can differ from the values the user typed.
                        dalroLor.frm_Pedidos_Balcao.nrAltura = txt_NrAltura.Text
                        dalroLor.frm_Pedidos_Balcao.nrLargura = txt_NrLargura.Text
                        ' The area of one piece from the clamped dimensions. Unlike the label on
                        ' the order items form, it is not raised to the area minimum here.
                        dalroLor.frm_Pedidos_Balcao.nrMetroQuadrado = nrLargura * nrAltura

                    ' Same warning and exit check for budget items.
                    Case "frm_Orcamentos_Itens"
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            If VerificarCampoCalculaQuantidadeMetragem() Then Exit Sub
                        End If

                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Orcamentos_Itens.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Orcamentos_Itens.txt_NrQuantidade.Text = nrMetroQuadrado
                        End If

                        ' The observation is replaced outright, showing the minimum plus the extra
                        ' message when the area is below it.
                        dalroLor.frm_Orcamentos_Itens.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)= " & If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo & Environment.NewLine & MensagemObservacaoInferiorMinimo(), metroQuadradoCalculado) & observacaoQuantidade
                        dalroLor.frm_Orcamentos_Itens.MetroQuadradoCalculado = If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo, metroQuadradoCalculado)

                    ' Same warning and exit check for the counter budget form.
                    Case "frm_Orcamentos_Balcao"
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            If VerificarCampoCalculaQuantidadeMetragem() Then Exit Sub
                        End If

                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Orcamentos_Balcao.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            dalroLor.frm_Orcamentos_Balcao.txt_NrQuantidade.Text = nrMetroQuadrado
                        End If

                        ' The text goes into MensagemMetrosCubicos, not an observation box, so
                        ' this form decides where it is shown.
                        dalroLor.frm_Orcamentos_Balcao.MensagemMetrosCubicos = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)= " & If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo & Environment.NewLine & MensagemObservacaoInferiorMinimo(), metroQuadradoCalculado) & observacaoQuantidade
                        dalroLor.frm_Orcamentos_Balcao.MetroQuadradoCalculado = If(metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo, Nr_Metro_Quadrado_Minimo, metroQuadradoCalculado)

                    ' For this target, any area below the minimum aborts outright.
                    ' VerificarCampoCalculaQuantidadeMetragem is not consulted, so nothing is
                    ' written and the dialog stays open.
                    Case "frm_Outras_Notas_Itens"
                        If metroQuadradoCalculado < Nr_Metro_Quadrado_Minimo Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                            Exit Sub
                        End If

                        If xRealizarCalculoAreaTotal Then
                            dalroLor.frm_Outras_Notas_Itens.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        Else
                            ' Always the total area from the clamped dimensions times the
                            ' quantity, whatever the custom setting. Example: 1 × 2 × 3 = 6.
                            dalroLor.frm_Outras_Notas_Itens.txt_NrQuantidade.Text = nrAltura * nrLargura * txt_NrQuantidade.Text
                        End If

                        ' Appends or starts the note. No area figure is included, only the
                        ' dimensions and the area-served suffix.
                        If Trim(dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text = dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text & " Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)" & observacaoQuantidade
                        Else
                            dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)" & observacaoQuantidade
                        End If

                    ' The service budget form keeps quantity and area apart. The quantity is
                    ' copied as typed, and the area goes into labels and the total value.
                    Case "frm_Orcamentos_Servicos"
                        dalroLor.frm_Orcamentos_Servicos.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        ' Assigning the Double product to the label and then formatting it with
                        ' "Standard" leaves two decimals with group separators. Example: 1.2 × 0.8
                        ' gives "0.96".
                        dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado.Text = nrLargura * nrAltura
                        dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado.Text = Format(CDbl(dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado.Text), "Standard")
                        dalroLor.frm_Orcamentos_Servicos.lbl_NrAltura.Text = txt_NrAltura.Text
                        dalroLor.frm_Orcamentos_Servicos.lbl_NrLargura.Text = txt_NrLargura.Text

                        ' A four-decimal string of the one-piece area, used for both the
                        ' calculated label and the total. Example: "0.9600".
                        Dim esimativaMetroQuadradoCalculado As String = Format((nrLargura * nrAltura), "#,####0.0000")

                        ' Calculated area for all pieces. Example: 0.96 × 5 = 4.8.
                        dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado_Calculado.Text = esimativaMetroQuadradoCalculado * txt_NrQuantidade.Text

                        ' The check reads back the formatted label, so it compares the rounded
                        ' two-decimal area. Below the minimum, the label, the estimate and the
                        ' calculated label are all set to the minimum. Note that the calculated
                        ' label is not multiplied by the quantity.
                        If Nr_Metro_Quadrado_Minimo > 0 AndAlso CDbl(dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado.Text) < Nr_Metro_Quadrado_Minimo Then
                            dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado.Text = Nr_Metro_Quadrado_Minimo
                            esimativaMetroQuadradoCalculado = Nr_Metro_Quadrado_Minimo
                            dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado_Calculado.Text = CDbl(Nr_Metro_Quadrado_Minimo)
                            dalroLor.frm_Orcamentos_Servicos.Nr_Metro_Quadrado_Minimo_Produto = Nr_Metro_Quadrado_Minimo
                            ' Raising the area counts as a customisation, just like raising a
                            ' dimension earlier, so the warning below covers both cases.
                            flagPersonalizado = True
                        End If

                        ' This warning mentions the service registration, unlike the order
                        ' services text.
                        If flagPersonalizado Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Serviço!", vbExclamation, My.Application.Info.Title)
                        End If

                        ' The note carries the label value, which is already raised to the minimum
                        ' when needed.
                        If Trim(dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text = dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text & " Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)= " & dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado.Text
                        Else
                            dalroLor.frm_Orcamentos_Servicos.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)= " & dalroLor.frm_Orcamentos_Servicos.lbl_NrMetro_Quadrado.Text
                        End If

                        ' Total = quantity × area per piece × unit price. Example: quantity 5,
                        ' area 0.96, price 10 gives 48. If the minimum of 1 applied, it gives 50.
                        dalroLor.frm_Orcamentos_Servicos.ed_VlTotal.Text = txt_NrQuantidade.Text * esimativaMetroQuadradoCalculado * dalroLor.frm_Orcamentos_Servicos.txt_VlUnitario.Text


                    Case "frm_Notas_Faturamento_Servicos"
                        ' Total area from the clamped dimensions times the quantity, with no
                        ' area-minimum check and no warning for this target.
                        dalroLor.frm_Notas_Faturamento_Servicos.txt_NrQuantidade.Text = nrAltura * nrLargura * txt_NrQuantidade.Text

                        ' Only the dimensions are recorded; no area figure or area-served suffix.
                        If Trim(dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text = dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text & " Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)"
                        Else
                            dalroLor.frm_Notas_Faturamento_Servicos.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)"
                        End If

                    Case "frm_Outras_Notas_Servicos"
                        ' Same total-area formula and note format as the invoice services target.
                        dalroLor.frm_Outras_Notas_Servicos.txt_NrQuantidade.Text = nrAltura * nrLargura * txt_NrQuantidade.Text

                        If Trim(dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text = dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text & " Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)"
                        Else
                            dalroLor.frm_Outras_Notas_Servicos.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A)"
                        End If

                    ' Follows the service budget flow. It also passes the dimension minimums to
                    ' the target, and it fills the height and width labels after the note.
                    Case "frm_Pedidos_Servicos"
                        dalroLor.frm_Pedidos_Servicos.txt_NrQuantidade.Text = txt_NrQuantidade.Text
                        dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado.Text = nrLargura * nrAltura
                        dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado.Text = Format(CDbl(dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado.Text), "Standard")
                        ' Four-decimal one-piece area. It is reused for the calculated label and
                        ' the total value.
                        Dim auxNrMetro_Quadrado_Calculado As String = Format((nrLargura * nrAltura), "#,####0.0000")
                        dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado_Calculado.Text = auxNrMetro_Quadrado_Calculado * txt_NrQuantidade.Text

                        ' Like the budget services form, the comparison uses the two-decimal
                        ' label, and raising the area also sets the flag for the warning.
                        If Nr_Metro_Quadrado_Minimo > 0 AndAlso CDbl(dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado.Text) < Nr_Metro_Quadrado_Minimo Then
                            dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado.Text = Nr_Metro_Quadrado_Minimo
                            auxNrMetro_Quadrado_Calculado = Nr_Metro_Quadrado_Minimo
                            dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado_Calculado.Text = CDbl(Nr_Metro_Quadrado_Minimo)
                            dalroLor.frm_Pedidos_Servicos.Nr_Metro_Quadrado_Minimo_Produto = Nr_Metro_Quadrado_Minimo
                            flagPersonalizado = True
                        End If

                        ' Passed even when they are 0, so the target always sees the current
                        ' product's dimension minimums.
                        dalroLor.frm_Pedidos_Servicos.Nr_Largura_Minima_Produto = Nr_Largura_Minima
                        dalroLor.frm_Pedidos_Servicos.Nr_Altura_Minima_Produto = Nr_Altura_Minima

                        ' A single warning covers both a raised dimension and a raised area.
                        If flagPersonalizado Then
                            MsgBox("Para Campos de Largura ou Altura com Valores Inferiores aos Mínimos, Foram Atribuídos os Valores Mínimos do Cadastro do Produto!", vbExclamation, My.Application.Info.Title)
                        End If

                        If Trim(dalroLor.frm_Pedidos_Servicos.txt_OBS.Text) <> "" Then
                            dalroLor.frm_Pedidos_Servicos.txt_OBS.Text = dalroLor.frm_Pedidos_Servicos.txt_OBS.Text & " Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A) = " & dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado.Text
                        Else
                            dalroLor.frm_Pedidos_Servicos.txt_OBS.Text = "Largura = " & txt_NrLargura.Text & " (L), Altura = " & txt_NrAltura.Text & "(A) = " & dalroLor.frm_Pedidos_Servicos.lbl_NrMetro_Quadrado.Text
                        End If

                        ' Labels show the text in the boxes, which under the non-custom rule
                        ' already hold the raised minimums.
                        dalroLor.frm_Pedidos_Servicos.lbl_NrAltura.Text = txt_NrAltura.Text
                        dalroLor.frm_Pedidos_Servicos.lbl_NrLargura.Text = txt_NrLargura.Text
                        ' Total = quantity × area per piece (or the minimum) × unit price, as on
                        ' the budget services form.
                        dalroLor.frm_Pedidos_Servicos.ed_VlTotal.Text = txt_NrQuantidade.Text * auxNrMetro_Quadrado_Calculado * dalroLor.frm_Pedidos_Servicos.txt_VlUnitario.Text
                End Select
            ElseIf X_Metro_Linear Then
                ' Linear mode multiplies the number of pieces by the length. Example: 3 pieces of
                ' 2.5 m give 7.5, and with unit price 10 the total is 75.
                Select Case frm_Chamou
                    Case "frm_Orcamentos_Balcao"
                        ' The counter budget form gets quantity and total but no observation.
                        dalroLor.frm_Orcamentos_Balcao.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        dalroLor.frm_Orcamentos_Balcao.ed_VlTotal.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text) * dalroLor.frm_Orcamentos_Balcao.txt_VlUnitario.Text

                    Case "frm_Orcamentos_Itens"
                        dalroLor.frm_Orcamentos_Itens.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        dalroLor.frm_Orcamentos_Itens.ed_VlTotal.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text) * dalroLor.frm_Orcamentos_Itens.txt_VlUnitario.Text
                        ' Appended with a leading space even when the observation was empty.
                        dalroLor.frm_Orcamentos_Itens.txt_OBS.Text &= " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS)"

                    Case "frm_Notas_Faturamento_Itens"
                        dalroLor.frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        dalroLor.frm_Notas_Faturamento_Itens.ed_VlTotal.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text) * dalroLor.frm_Notas_Faturamento_Itens.txt_VlUnitario.Text
                        dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text &= " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS)"

                    Case "frm_Notas_Faturamento_Simplificado"
                        dalroLor.frm_Notas_Faturamento_Simplificado.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        ' This target keeps its item total in ed_VlTotal_Item instead of
                        ' ed_VlTotal.
                        dalroLor.frm_Notas_Faturamento_Simplificado.ed_VlTotal_Item.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text) * dalroLor.frm_Notas_Faturamento_Simplificado.txt_VlUnitario.Text
                        dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS)"

                    Case "frm_Pedidos_Itens"
                        dalroLor.frm_Pedidos_Itens.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        dalroLor.frm_Pedidos_Itens.ed_VlTotal.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text) * dalroLor.frm_Pedidos_Itens.txt_VlUnitario.Text
                        dalroLor.frm_Pedidos_Itens.txt_OBS.Text &= " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS)"

                    Case "frm_Pedidos_Rapido"
                        dalroLor.frm_Pedidos_Rapido.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        dalroLor.frm_Pedidos_Rapido.ed_VlTotal.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text) * dalroLor.frm_Pedidos_Rapido.txt_VlUnitario.Text
                        ' The quick order form records the measures in its product observation
                        ' box.
                        dalroLor.frm_Pedidos_Rapido.txt_OBS_Produto.Text &= " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS)"

                    Case "frm_Pedidos_Balcao"
                        dalroLor.frm_Pedidos_Balcao.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        dalroLor.frm_Pedidos_Balcao.ed_VlTotal.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text) * dalroLor.frm_Pedidos_Balcao.txt_VlUnitario.Text
                        dalroLor.frm_Pedidos_Balcao.txt_OBS.Text &= " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS)"

                    Case "frm_Ordem_Servico_Produtos"
                        ' Only the quantity and the note are set; this target gets no total value.
                        frm_Ordem_Servico_Produtos.txt_NrQuantidade.Text = (txt_NrQuantidade.Text) * (txt_NrComprimento.Text)
                        frm_Ordem_Servico_Produtos.txt_OBS.Text &= " Quantidade = " & txt_NrQuantidade.Text & "(QTDE), Comprimento = " & txt_NrComprimento.Text & " (MTS)"

                End Select
            ElseIf X_Quantidade_Peso Then
                ' Weight mode multiplies quantity, length, width, thickness, density and cut. Any
                ' field left at 0 counts as 1 instead of zeroing the result.
                Dim QtdePeso As Decimal = 0

                ' The result is 0 only when all six fields are 0. If each factor were simply
                ' replaced by 1, an empty form would yield 1.
                If txt_NrQuantidade.Text = 0 AndAlso (txt_NrComprimento.Text = 0 AndAlso txt_NrLargura.Text = 0 AndAlso txt_NrEspessura.Text = 0 AndAlso txt_NrDensidade.Text = 0) AndAlso txt_NrCorte.Text = 0 Then
                    QtdePeso = 0
                Else
                    ' Example: quantity 2, length 0, width 0.5, thickness 0, density 7.85, cut 0
                    ' gives 2 × 1 × 0.5 × 1 × 7.85 × 1 = 7.85. Units are not converted in this
                    ' mode; the typed values are used as they are.
                    QtdePeso = If(txt_NrQuantidade.Text = 0, 1, CDbl(txt_NrQuantidade.Text)) * ((If(txt_NrComprimento.Text = 0, 1, CDbl(txt_NrComprimento.Text))) * (If(txt_NrLargura.Text = 0, 1, CDbl(txt_NrLargura.Text))) * (If(txt_NrEspessura.Text = 0, 1, CDbl(txt_NrEspessura.Text))) * (If(txt_NrDensidade.Text = 0, 1, CDbl(txt_NrDensidade.Text))) * (If(txt_NrCorte.Text = 0, 1, CDbl(txt_NrCorte.Text))))
                End If

                ' The observation text is built from the weight result by
                ' MontarObservacaoCalculaQuantidadePeso. It is appended with &= to each target
                ' that receives a note.
                Dim mensagemPeso As String = MontarObservacaoCalculaQuantidadePeso(QtdePeso)

                ' Each target gets the weight as its quantity. Most also get weight × unit price
                ' as the total.
                Select Case frm_Chamou
                    Case "frm_Orcamentos_Itens"
                        My.Forms.frm_Orcamentos_Itens.txt_NrQuantidade.Text = QtdePeso
                        My.Forms.frm_Orcamentos_Itens.ed_VlTotal.Text = QtdePeso * My.Forms.frm_Orcamentos_Itens.txt_VlUnitario.Text
                        My.Forms.frm_Orcamentos_Itens.txt_OBS.Text &= mensagemPeso

                    Case "frm_Orcamentos_Balcao"
                        My.Forms.frm_Orcamentos_Balcao.txt_NrQuantidade.Text = QtdePeso
                        ' The counter budget form receives quantity and total, but not the weight
                        ' note.
                        My.Forms.frm_Orcamentos_Balcao.ed_VlTotal.Text = QtdePeso * My.Forms.frm_Orcamentos_Balcao.txt_VlUnitario.Text

                    Case "frm_Pedidos_Itens"
                        My.Forms.frm_Pedidos_Itens.txt_NrQuantidade.Text = QtdePeso
                        My.Forms.frm_Pedidos_Itens.ed_VlTotal.Text = QtdePeso * My.Forms.frm_Pedidos_Itens.txt_VlUnitario.Text
                        My.Forms.frm_Pedidos_Itens.txt_OBS.Text &= mensagemPeso

                    Case "frm_Pedidos_Rapido"
                        My.Forms.frm_Pedidos_Rapido.txt_NrQuantidade.Text = QtdePeso
                        My.Forms.frm_Pedidos_Rapido.ed_VlTotal.Text = QtdePeso * My.Forms.frm_Pedidos_Rapido.txt_VlUnitario.Text
                        ' As in linear mode, the quick order note goes to the product observation
                        ' box.
                        My.Forms.frm_Pedidos_Rapido.txt_OBS_Produto.Text &= mensagemPeso

                    Case "frm_Pedidos_Balcao"
                        My.Forms.frm_Pedidos_Balcao.txt_NrQuantidade.Text = QtdePeso
                        My.Forms.frm_Pedidos_Balcao.ed_VlTotal.Text = QtdePeso * My.Forms.frm_Pedidos_Balcao.txt_VlUnitario.Text
                        My.Forms.frm_Pedidos_Balcao.txt_OBS.Text &= mensagemPeso

                    Case "frm_Notas_Faturamento_Itens"
                        dalroLor.frm_Notas_Faturamento_Itens.txt_NrQuantidade.Text = QtdePeso
                        dalroLor.frm_Notas_Faturamento_Itens.ed_VlTotal.Text = QtdePeso * dalroLor.frm_Notas_Faturamento_Itens.txt_VlUnitario.Text
                        dalroLor.frm_Notas_Faturamento_Itens.txt_OBS.Text &= mensagemPeso

                    Case "frm_Notas_Faturamento_Simplificado"
                        dalroLor.frm_Notas_Faturamento_Simplificado.txt_NrQuantidade.Text = QtdePeso
                        dalroLor.frm_Notas_Faturamento_Simplificado.ed_VlTotal_Item.Text = QtdePeso * dalroLor.frm_Notas_Faturamento_Simplificado.txt_VlUnitario.Text
                        dalroLor.frm_Notas_Faturamento_Simplificado.txt_OBS.Text &= mensagemPeso

                    Case "frm_Ordem_Servico_Produtos"
                        ' Only the quantity and the note are set for this target; there is no
                        ' total field.
                        My.Forms.frm_Ordem_Servico_Produtos.txt_NrQuantidade.Text = QtdePeso
                        My.Forms.frm_Ordem_Servico_Produtos.txt_OBS.Text &= mensagemPeso

                    Case "frm_Outras_Notas_Itens"
                        dalroLor.frm_Outras_Notas_Itens.txt_NrQuantidade.Text = QtdePeso
                        dalroLor.frm_Outras_Notas_Itens.ed_VlTotal.Text = QtdePeso * dalroLor.frm_Outras_Notas_Itens.txt_VlUnitario.Text
                        dalroLor.frm_Outras_Notas_Itens.txt_OBS.Text &= mensagemPeso

                End Select

            End If
            ' Reached only when no branch left early through Exit Sub. It flags that Metragem now
            ' holds new measures.
            Metragem.Atualizar = True
            Metragem.Quantidade = txt_NrQuantidade.Text
            Metragem.Comprimento = txt_NrComprimento.Text
            ' Width and thickness are stored in metres, with the same /100 and /1000 scaling as
            ' the cubic formula. Example: width 30 is stored as 0.3. Height is stored as typed.
            Metragem.Largura = txt_NrLargura.Text / 100
            Metragem.Espessura = txt_NrEspessura.Text / 1000
            Metragem.Altura = txt_NrAltura.Text
            ' The weight index is stored as typed, so a 0 stays 0 here even though the cubic
            ' formula used 1.
            Metragem.IndicePeso = txt_NrIndicePeso.Text
            Metragem.Densidade = txt_NrDensidade.Text
            Metragem.Corte = txt_NrCorte.Text

            ' Closes only after a successful pass. Any early exit or exception leaves the dialog
            ' open so the user can correct the fields.
            Me.Close()

        Catch ex As Exception
            ' The error is reported with the method name and the form name instead of being thrown
            ' further. The user can then correct the input and click again.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
