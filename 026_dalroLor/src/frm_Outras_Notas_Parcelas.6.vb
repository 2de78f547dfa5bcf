' Generates the payable instalments for the invoice held by the default instance of
' frm_Outras_Notas. It takes that form's total, removes Funrural, adds the payment term's interest
' and splits the result over the rows of PRAZOPAGPARC. It then writes one DUPLICATAS row per
' instalment, with a due date for each. Data moves between forms through that default instance and
' the shared Variaveis module, so frm_Outras_Notas must already hold the total, term, entity and
' emission date when the button is pressed. The grid double-click passes the selected code and row
' index on to Localizar, the history button opens the change log for this form, and the date
' picker copies its value into a text box.
Partial Public Class frm_Outras_Notas_Parcelas
    Inherits System.Windows.Forms.Form

#Region " Botões e Caixas de Edição do Mouse Over "
    ''' <summary>
    ''' Works in one pass: lookups, net base, interest, a split into whole cents, then one INSERT
    ''' per term row. Carrega_Totais_Parcelas runs at the end whether or not any row was written.
    ''' </summary>
    Private Sub btn_GerarParcelas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_GerarParcelas.Click

        Try
            ' Valido se tenho título para adicionar ao duplicata.
            If dgv_Detalhamento.RowCount > 0 Then
                ' A grid that already has rows stops generation here, so a second press does not
                ' insert another set of instalments.
                Exit Sub
            End If

            ' Validação para numérico.
            If Not IsNumeric(ed_FrPagto.Text) Then

                ' ed_FrPagto supplies the term code used for the PRAZOPAGPARC query below, so a
                ' non-numeric term stops generation silently, with no message.
                Exit Sub

            End If

            ' Recupero o valor total da Nota para gerar as parcelas.
            Dim VlTotalNF As Double = frm_Outras_Notas.ed_VlTotalNF.Text

            ' DoEvents after each status change lets the label repaint before the blocking
            ' database lookup that follows.
            st_Status.Text = "Buscando a condição de pagamento..."
            System.Windows.Forms.Application.DoEvents()

            ' These term lookups key on the parent form's txt_FrPagto. A result that is not
            ' numeric is replaced by "0".
            Dim CmpFrPagto As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PRAZOPAG", "CODPRAZO", "WHERE CODPRAZO = " & Val(frm_Outras_Notas.txt_FrPagto.Text))
            If Not IsNumeric(CmpFrPagto) Then

                CmpFrPagto = "0"

            End If

            st_Status.Text = "Buscando o número de parcelas..."
            System.Windows.Forms.Application.DoEvents()

            Dim CmpNumParc As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PRAZOPAG", "NUMPARC", "WHERE CODPRAZO = " & Val(frm_Outras_Notas.txt_FrPagto.Text))
            If Not IsNumeric(CmpNumParc) Then

                CmpNumParc = "0"

            End If

            ' Tratamento do Funrural. Somente abate do valor total se existir percentual de Funrural.
            If frm_Outras_Notas.ed_VlFunrural.Text > 0 Then

                st_Status.Text = "Buscando o percentual de Funrural para o Fornecedor..."
                System.Windows.Forms.Application.DoEvents()

                ' The deduction needs two things: a positive Funrural value on the invoice and a
                ' positive FUNRURAL percentage on the entity's ENTIDADE row. For example, a total
                ' of 1000.00 with 23.00 of Funrural becomes 977.00.
                Dim CmpFunrural As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "ENTIDADE", "FUNRURAL", "WHERE CODENT = " & Val(frm_Outras_Notas.txt_Entidade.Text))
                If Not IsNumeric(CmpFunrural) Then

                    CmpFunrural = "0"

                End If

                If CmpFunrural > 0 Then

                    ' Only the levy on the invoice is taken off.
                    VlTotalNF = VlTotalNF - frm_Outras_Notas.ed_VlFunrural.Text

                End If
            End If

            ' Only a base of exactly zero is rejected here. A negative base goes on and later ends
            ' at the 'Centavos deu erro!' message, because no positive instalment value is ever
            ' computed.
            If VlTotalNF = 0 Then
                MsgBox("Valor base para gerar as parcelas está zerado!", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub

            End If

            ' Recupero o Juros da Condição de Pagamento para calcular o juros total em cima da NF.
            Dim CmpJuros As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "PRAZOPAG", "JUROS", "WHERE CODPRAZO = " & Val(frm_Outras_Notas.txt_FrPagto.Text))

            If Not IsNumeric(CmpJuros) Then

                CmpJuros = "0"

            End If

            ' Interest is the term's percentage, added once to the whole base. For example, 977.00
            ' at 2 becomes 977.00 + 19.54 = 996.54.
            If CmpJuros > 0 Then

                VlTotalNF = VlTotalNF + (VlTotalNF * CmpJuros) / 100

            End If

            st_Status.Text = "Gerando as Parcelas..."
            System.Windows.Forms.Application.DoEvents()

            ' Gera as parcelas se assim for configurado.
            Dim Tb_Parcelas As New ADODB.Recordset
            With Tb_Parcelas
                ' A client-side cursor gives a real RecordCount, which the split divides by and
                ' the loop compares with AbsolutePosition.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' Each row of the term is one instalment, taken in NUMPARC order. NUMPARC becomes
            ' N_Dupl, and DIAS is the number of days from the emission date to the due date.
            Dim Tb_Sql As String = "SELECT * FROM PRAZOPAGPARC WHERE CODPRAZO = " & Val(ed_FrPagto.Text) & " ORDER BY NUMPARC"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Parcelas, Tb_Sql)
            Tb_Sql = String.Empty

            ' With no term rows nothing is inserted, but the totals are still reloaded below.
            If Tb_Parcelas.RecordCount > 0 Then

                Dim VlParcela As Double
                Dim VlRestoParcela As Double
                Dim VlRestoExistePorParcela As Double
                Dim MaisUmCentavo As Double

                ' Worked split of 1000.00 over 3 rows: 333.33333 is cut to 333.33 by keeping the
                ' text up to the comma plus two digits. The remainder 1000 - 999.99 = 0.01 becomes
                ' 1 cent, and the loop adds it to the first instalment, giving 333.34, 333.33 and
                ' 333.33. The cut looks for a comma, so it depends on a culture whose decimal
                ' separator is a comma.
                If VlTotalNF > 0 Then

                    ' Pego o valor a receber e divido pelo total de parcelas para calcular o valor de cada parcela.
                    VlParcela = Format(VlTotalNF / Tb_Parcelas.RecordCount, "0.00000")


                    ' Calculo o Arredondamento da parcela.
                    VlParcela = Strings.Left(VlParcela, InStr(1, Format(VlParcela, "0.00000"), ",") + 2)

                    ' Calculo o Resto da Parcela.
                    VlRestoParcela = Format(VlTotalNF - (VlParcela * Tb_Parcelas.RecordCount), "0.00000")

                    ' Quando tem centavo.
                    ' Pego o Resto da Parcela e Multiplico por 100.
                    VlRestoParcela = Int((VlRestoParcela * 100))

                End If

                ' VlParcela stays 0 when the base is not positive. In that case control goes to
                ' the error message and no instalment is written.
                If VlParcela > 0 Then

                    ' Atualizo a tabela Duplicata somente se tiver parcelas cadastradas.
                    Dim Cmp_Dia As String = Format(Funcoes.Calcula_Melhor_Dia(frm_Outras_Notas.txt_Entidade.Text), "00")
                    ' The server date is read once; every instalment is stamped with it as its
                    ' registration and update date.
                    Dim Dt_Servidor As Date = Funcoes.Busca_DataHora_Servidor(4)

                    ' AbsolutePosition is 1-based, so with a remainder of N cents the first N
                    ' instalments each get one extra cent and the rest get none. One preferred day
                    ' (Cmp_Dia) and one server date apply to every row.
                    Do Until Tb_Parcelas.EOF

                        ' Rotina que acumula a diferença de centavos nas parcelas.
                        If VlRestoParcela > 0 Then

                            ' Se o valor que acumulei a mais de centavos for maior que o total de parcelas.
                            ' Então preciso adicionar um centavos para cada até que acabe.
                            If VlRestoParcela >= Tb_Parcelas.AbsolutePosition Then

                                MaisUmCentavo = 0.01

                            Else

                                MaisUmCentavo = 0

                            End If

                            ' Caso seja menor que ZERO então é porque algo parecido com as ordenações do resto
                            ' anterior de centavos.
                        ElseIf VlRestoParcela < 0 Then

                            ' Se o valor que acumulei a mais de centavos for maior que o total de parcelas.
                            ' Então preciso adicionar um centavos para cada até que acabe.
                            If (VlRestoParcela * -1) >= Tb_Parcelas.AbsolutePosition Then

                                ' A negative remainder works the same way in reverse: one cent is
                                ' taken off each of the first |N| instalments.
                                MaisUmCentavo = -0.01

                            Else

                                MaisUmCentavo = 0

                            End If
                        End If

                        ' Atualizo a data de vencimento somente se o Prazo de Pagamento do Sistema Filho tiver Prazo.
                        If IsNumeric(Cmp_Dia) Then

                            ' A positive preferred day moves each due date to that day within the
                            ' month reached by adding DIAS to the emission date. Zero or below
                            ' keeps the plain emission-plus-DIAS date.
                            If Cmp_Dia > 0 Then


                                ' Assim o Privado é atualizado com o Dia mais próximo da Instituição do Cliente.
                                Dim DtVencimento As Date = CDate(frm_Outras_Notas.txt_DtEmissao.Text)

                                ' Calc data de Vencimento
                                Dim NewDta As String = DtVencimento.AddDays(Tb_Parcelas.Fields("DIAS").Value)

                                '' *** CORRECAO *** FEVEREIRO ----- INICIO
                                Dim Dia_Vencimento As String = Cmp_Dia
                                Dim Mes_Vencimento As String = DatePart(DateInterval.Month, CDate(NewDta))
                                Dim Ano_Vencimento As String = DatePart(DateInterval.Year, CDate(NewDta))
                                ' A preferred day past the end of the month is clamped, so day 31
                                ' falling in February becomes 28 or 29. Both values are strings,
                                ' and while both are two digits long the comparison orders them as
                                ' numbers would.
                                Dim Qtd_Dias_Mes As String = DateTime.DaysInMonth(Ano_Vencimento, Mes_Vencimento)

                                If Dia_Vencimento > Qtd_Dias_Mes Then

                                    Dia_Vencimento = Qtd_Dias_Mes

                                End If

                                ' The date is rebuilt day first, so the CDate calls that follow
                                ' depend on a day-first culture. In the INSERT, dates are wrapped
                                ' in the database's Format as mm/dd/yyyy and the value's decimal
                                ' comma becomes a point through Replace. Quotes in the note number
                                ' are doubled, and the user code and server date fill both the
                                ' creation and alteration columns.
                                NewDta = Dia_Vencimento & "/" & Mes_Vencimento & "/" & Ano_Vencimento
                                '' *** CORRECAO *** FEVEREIRO ----- FIM

                                ' Grava as parcelas.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DUPLICATAS (Numero_Nota, N_Dupl, Cod_Fornecedor, Usuario, Data_Cad, Usuario_Alt, Data_Alt, DT_Emissao, " & _
                                                                                  "DT_Vencimento, Vlr_Duplicata) VALUES " & _
                                                                                  "('" & Replace(ed_Nota.Text, "'", "''") & "', " & _
                                                                                  "" & Tb_Parcelas.Fields("NUMPARC").Value & ", " & _
                                                                                  "" & Val(frm_Outras_Notas.txt_Entidade.Text) & ", " & _
                                                                                  "" & Variaveis.Codigo_Usuario & ", " & _
                                                                                  "Format('" & Dt_Servidor & "', 'mm/dd/yyyy'), " & _
                                                                                  "" & Variaveis.Codigo_Usuario & ", " & _
                                                                                  "Format('" & Dt_Servidor & "', 'mm/dd/yyyy'), " & _
                                                                                  "Format('" & CDate(frm_Outras_Notas.txt_DtEmissao.Text) & "', 'mm/dd/yyyy'), " & _
                                                                                  "Format('" & CDate(NewDta) & "', 'mm/dd/yyyy'), " & _
                                                                                  "Replace('" & VlParcela + MaisUmCentavo + VlRestoExistePorParcela & "', ',', '.'))")
                            Else

                                ' Grava as parcelas.
                                Dim RsJatemNota As ADODB.Recordset = ConexaoBd.CnBanco.Execute("INSERT INTO DUPLICATAS (Numero_Nota, N_Dupl, Cod_Fornecedor, Usuario, Data_Cad, Usuario_Alt, Data_Alt, DT_Emissao, " & _
                                                                                  "DT_Vencimento, Vlr_Duplicata) VALUES " & _
                                                                                  "('" & Replace(ed_Nota.Text, "'", "''") & "', " & _
                                                                                  "" & Tb_Parcelas.Fields("NUMPARC").Value & ", " & _
                                                                                  "" & Val(frm_Outras_Notas.txt_Entidade.Text) & ", " & _
                                                                                  "" & Variaveis.Codigo_Usuario & ", " & _
                                                                                  "Format('" & Dt_Servidor & "', 'mm/dd/yyyy'), " & _
                                                                                  "" & Variaveis.Codigo_Usuario & ", " & _
                                                                                  "Format('" & Dt_Servidor & "', 'mm/dd/yyyy'), " & _
                                                                                  "Format('" & CDate(frm_Outras_Notas.txt_DtEmissao.Text) & "', 'mm/dd/yyyy'), " & _
                                                                                  "Format('" & CDate(frm_Outras_Notas.txt_DtEmissao.Text).AddDays(Tb_Parcelas.Fields("DIAS").Value) & "', 'mm/dd/yyyy'), " & _
                                                                                  "Replace('" & VlParcela + MaisUmCentavo + VlRestoExistePorParcela & "', ',', '.'))")
                            End If
                        Else
                            ' Grava as parcelas.
                            Dim RdJatemNota As ADODB.Recordset = ConexaoBd.CnBanco.Execute("INSERT INTO DUPLICATAS (Numero_Nota, N_Dupl, Cod_Fornecedor, Usuario, Data_Cad, Usuario_Alt, Data_Alt, DT_Emissao, " & _
                                                                                           "DT_Vencimento, Vlr_Duplicata) VALUES " & _
                                                                                           "('" & Replace(ed_Nota.Text, "'", "''") & "', " & _
                                                                                           "" & Tb_Parcelas.Fields("NUMPARC").Value & ", " & _
                                                                                           "" & Val(frm_Outras_Notas.txt_Entidade.Text) & ", " & _
                                                                                           "" & Variaveis.Codigo_Usuario & ", " & _
                                                                                           "Format('" & Dt_Servidor & "', 'mm/dd/yyyy'), " & _
                                                                                           "" & Variaveis.Codigo_Usuario & ", " & _
                                                                                           "Format('" & Dt_Servidor & "', 'mm/dd/yyyy'), " & _
                                                                                           "Format('" & CDate(frm_Outras_Notas.txt_DtEmissao.Text) & "', 'mm/dd/yyyy'), " & _
                                                                                           "Format('" & CDate(frm_Outras_Notas.txt_DtEmissao.Text).AddDays(Tb_Parcelas.Fields("DIAS").Value) & "', 'mm/dd/yyyy'), " & _
                                                                                           "Replace('" & VlParcela + MaisUmCentavo + VlRestoExistePorParcela & "', ',', '.'))")
                        End If

                        ' Próxima Parcela.
                        Tb_Parcelas.MoveNext()

                    Loop

                Else

                    ' This message appears when no positive instalment value was computed, such as
                    ' after a non-positive base. The returned result is not used.
                    Dim Mensagem As MsgBoxResult
                    Mensagem = MsgBox("Centavos deu erro!", 16, My.Application.Info.Title)

                End If


                ' These values are local to this click and are declared again on the next one.
                VlParcela = 0
                VlRestoParcela = 0
                MaisUmCentavo = 0

            End If

            ' Called on every path that gets this far, including when nothing was inserted.
            Carrega_Totais_Parcelas()

            Tb_Parcelas.Close()
            Tb_Parcelas = Nothing

            st_Status.Text = "Pronto!"

        Catch ex As Exception
            ' Errors go to the shared handler with " (" and the method name appended, so the
            ' message and its source travel as one string.
            Call Procedures.Trata_Erros(ex.Message & " (" & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
#End Region

#Region " Grid "
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try
            ' An empty grid has no current row to read from.
            If dgv_Detalhamento.RowCount <= 0 Then

                Exit Sub

            End If

            ' The code and row index are stored in shared state before Localizar is called, so
            ' both are in place when it runs.
            Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("codigo").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & " (" & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub
#End Region

#Region " Botões e Caixas de Edição do Mouse Over "
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change log opens only when lbl_ID holds a number.
        If Not IsNumeric(lbl_ID.Text) Then

            Exit Sub

        End If

        ' The form name is placed in shared state before the search form is centred and shown, so
        ' it is available once that form opens.
        Variaveis.frm_Nome = Me.Name
        Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "")

    End Sub
#End Region

#Region " Data "
    Private Sub dtp_Vencimento_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtp_Vencimento.ValueChanged

        ' Keeps the text box in step with the picker, using the same day-first dd/MM/yyyy pattern
        ' the date strings above use.
        txt_DtVencimento.Text = Format(dtp_Vencimento.Value, "dd/MM/yyyy")

    End Sub
#End Region

End Class
