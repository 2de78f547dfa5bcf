Imports System.ComponentModel
Imports System.Reflection
Imports dalroLor

''' <summary>
''' Finance screens as a user types in them. Every finance handler that reaches the database
''' ends by setting or clearing the field's error icon on frm_Principal.ErrorProvider (Load, the
''' toolbar and the look-up Validating alike); on Mono building that default frm_Principal fails and
''' its error report (Trata_Erros, Loading_Fim) asks for frm_Principal again until the stack
''' overflows and the test host dies. So these drive the handlers that run without it: the key
''' filters and value format of the settlement's title search, the period panels of the financial
''' reports and the due-date picker of the receivable's instalments.
''' </summary>
Public Class Eventos_Financeiro_Tests

    Private Shared Function Tecla(Campo As Control, Caractere As Char) As Char
        Dim Args As New KeyPressEventArgs(Caractere)
        Levantar(Campo, "OnKeyPress", Args)
        Return Args.KeyChar
    End Function

    ''' <summary>The control's own visibility (Visible also needs the window shown, whose Load Mono can't run).</summary>
    Private Shared Function Visivel(Controle As Control) As Boolean
        Return CBool(GetType(Control).GetField("is_visible", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Controle))
    End Function

    <Fact>
    Public Sub Pesquisa_de_titulos_do_acerto_filtra_teclas_dos_filtros_e_formata_os_percentuais()
        Tela_Teste.Executar(
            Sub()
                Using Tela As New frmAcertoFinanceiroPesquisaTitulosCheques
                    Tela.CreateControl()
                    ' Look-up codes and number ranges take digits only; values and percentages also a comma.
                    For Each Nome In {"txt_Filial", "txt_Entidade", "txt_Grupo", "txt_FrPagto", "txtVendedor", "txtVendedorPrincipal", "txt_NrDocumento_Inicial", "txt_Nosso_Numero_Final", "txt_NrDias_Tolerancia"}
                        Assert.Equal(ChrW(0), Tecla(Achar(Of Control)(Tela, Nome), "A"c))
                        Assert.Equal("7"c, Tecla(Achar(Of Control)(Tela, Nome), "7"c))
                    Next
                    For Each Nome In {"txt_VlInicial", "txt_VlFinal", "txt_PrJuros_Mensal", "txt_PrMulta_Mensal"}
                        Achar(Of Control)(Tela, Nome).Text = "12"
                        Assert.Equal(ChrW(0), Tecla(Achar(Of Control)(Tela, Nome), "A"c))
                        Assert.Equal(","c, Tecla(Achar(Of Control)(Tela, Nome), ","c))
                        ' One decimal comma only.
                        Achar(Of Control)(Tela, Nome).Text = "12,5"
                        Assert.Equal(ChrW(0), Tecla(Achar(Of Control)(Tela, Nome), ","c))
                    Next

                    ' A percentage leaves the field with two decimals; a blank one is none.
                    For Each Nome In {"txt_PrJuros_Mensal", "txt_PrMulta_Mensal"}
                        Dim Campo = Achar(Of Control)(Tela, Nome)
                        Campo.Text = "2"
                        Levantar(Campo, "OnValidating", New CancelEventArgs)
                        Assert.Equal(Format(2.0, "Standard"), Campo.Text)
                        Campo.Text = ""
                        Levantar(Campo, "OnValidating", New CancelEventArgs)
                        Assert.Equal(Format(0.0, "Standard"), Campo.Text)
                    Next
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub Relatorio_financeiro_abre_e_remove_periodos_de_comparacao_e_parcela_segue_o_calendario()
        Tela_Teste.Executar(
            Sub()
                Using Tela As New frm_Rel_Financeiro
                    Tela.CreateControl()
                    Dim Periodo3 = Achar(Of Control)(Tela, "pnlData3")
                    Periodo3.Visible = False
                    Levantar(Achar(Of Control)(Tela, "btnPnlData2"), "OnClick", EventArgs.Empty)
                    Assert.True(Visivel(Periodo3))

                    ' Removing a period hides it and empties its dates, so the report no longer takes it.
                    Achar(Of Control)(Tela, "txtDInicial3").Text = "01/01/2026"
                    Achar(Of Control)(Tela, "txtDFinal3").Text = "31/01/2026"
                    Levantar(Achar(Of Control)(Tela, "btnRmvPanel3"), "OnClick", EventArgs.Empty)
                    Assert.False(Visivel(Periodo3))
                    Assert.Equal("", Achar(Of Control)(Tela, "txtDInicial3").Text)
                    Assert.Equal("", Achar(Of Control)(Tela, "txtDFinal3").Text)
                End Using

                Using Parcelas As New frm_Financeiro_Titulos_AReceber_Parcelas
                    Parcelas.CreateControl()
                    Dim Calendario = Achar(Of DateTimePicker)(Parcelas, "dtp_Vencimento")
                    Calendario.Value = New Date(2026, 3, 15)
                    Assert.Equal(Format(New Date(2026, 3, 15), "dd/MM/yyyy"), Achar(Of Control)(Parcelas, "txt_DtVencimento").Text)
                End Using
            End Sub)
    End Sub

End Class
