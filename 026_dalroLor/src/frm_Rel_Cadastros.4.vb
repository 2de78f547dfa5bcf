' Builds a record-selection formula in {TABLE.FIELD} syntax from the entity-report filter
' controls, stores it in Ds_Formula_Relatorio and then calls Relatorio to produce the report. The
' date fields are checked through frm_Principal.ErrorProvider first, and any flagged field stops
' the method before a formula is built. The formula starts with clauses shared by every layout,
' each appended with a leading " AND ". Clauses specific to the text of cmb_Layout are added after
' that. The "Clientes - Vendedor" layout renames the table in everything built so far, and the
' "Eventos" layout discards the shared clauses and rebuilds the formula against an event table.
Imports VB = Microsoft.VisualBasic

Partial Public Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Validates the dates, builds the filter string and hands it to Relatorio through
   ''' Ds_Formula_Relatorio. It runs only as one step, because the formula is never stored unless
   ''' validation passes.
   ''' </summary>
   Private Sub Entidades()
      Try
         frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
         ' Lets the status label repaint before the rest of the work runs on the UI thread.
         System.Windows.Forms.Application.DoEvents()

         If Not IsDate(txt_DtInicial.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
         End If

         If Not IsDate(txt_DtFinal.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
         End If

         ' The CDate comparison runs only when both texts parse. For example, an initial date of
         ' 10/03 and a final date of 01/03 flag the initial-date field.
         If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
            If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
               Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
         End If

         ' Leaving here skips both the assignment to Ds_Formula_Relatorio and the call to
         ' Relatorio, so the previous formula stays in place.
         If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Exit Sub
         End If

         Dim Formula As String

         Formula = ""

         ' A base clause that every record satisfies lets each later filter begin uniformly with "
         ' AND ".
         Formula = "{SEL_ENTIDADES.CD_ENTIDADE} > 0"

         ' The dates go in as the user typed them, wrapped in CDATE("..."), so the report engine
         ' does the parsing.
         Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} >= CDATE (" & Chr(34) & txt_DtInicial.Text & Chr(34) & ")"
         Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} <= CDATE (" & Chr(34) & txt_DtFinal.Text & Chr(34) & ")"

         ' A semicolon-separated list becomes an OR chain inside parentheses, which keeps the ORs
         ' grouped under the AND. For example, "5;9" yields " AND ({SEL_ENTIDADES.CD_ENTIDADE} = 5
         ' OR {SEL_ENTIDADES.CD_ENTIDADE} = 9)". The same pattern is used for every list field
         ' below.
         If Trim(txt_Entidade.Text) <> "" Then
            Formula = Formula & " AND ({SEL_ENTIDADES.CD_ENTIDADE} = " & Replace(txt_Entidade.Text, ";", " OR {SEL_ENTIDADES.CD_ENTIDADE} = ") & ")"
         End If

         If Trim(txt_Vendedor.Text) <> "" Then
            Formula = Formula & " AND ({SEL_ENTIDADES.CD_VENDEDOR} = " & Replace(txt_Vendedor.Text, ";", " OR {SEL_ENTIDADES.CD_VENDEDOR} = ") & ")"
         End If

         If Trim(txt_Regiao.Text) <> "" Then
            Formula = Formula & " AND ({SEL_ENTIDADES.CD_REGIAO} = " & Replace(txt_Regiao.Text, ";", " OR {SEL_ENTIDADES.CD_REGIAO} = ") & ")"
         End If

         ' This filter is gated by IsNumeric rather than by an emptiness check, so non-numeric
         ' text adds no clause at all.
         If IsNumeric(txt_NrMelhor_Dia.Text) Then
            Formula = Formula & " AND {SEL_ENTIDADES.NR_MELHOR_DIA} = " & txt_NrMelhor_Dia.Text
         End If

         If Trim(txt_Carteira.Text) <> "" Then
            Formula = Formula & " AND ({SEL_ENTIDADES.CD_CARTEIRA} = " & Replace(txt_Carteira.Text, ";", " OR {SEL_ENTIDADES.CD_CARTEIRA} = ") & ")"
         End If

         If Trim(txt_Vendedor_Indicador_Venda.Text) <> "" Then
            Formula = Formula & " AND ({SEL_ENTIDADES.CD_VENDEDOR_INDICADOR} = " & Replace(txt_Vendedor_Indicador_Venda.Text, ";", " OR {SEL_ENTIDADES.CD_VENDEDOR_INDICADOR} = ") & ")"
         End If

         If Trim(txt_Transportador.Text) <> "" Then
            Formula = Formula & " AND ({SEL_ENTIDADES.CD_TRANSPORTADOR} = " & Replace(txt_Transportador.Text, ";", " OR {SEL_ENTIDADES.CD_TRANSPORTADOR} = ") & ")"
         End If

         If Trim(txt_Classificacao.Text) <> "" Then
            Formula = Formula & " AND ({SEL_ENTIDADES.CD_CLASSIFICACAO_ENTIDADE} = " & Replace(txt_Classificacao.Text, ";", " OR {SEL_ENTIDADES.CD_CLASSIFICACAO_ENTIDADE} = ") & ")"
         End If

         ' Each branch matches the filial code surrounded by semicolons anywhere in
         ' DS_FILIAL_ENTIDADE, and records with an empty value always pass. The doubled braces are
         ' String.Format escapes for literal braces. For the input "1;2", the join makes {0} equal
         ' to "1;*' OR {…} like  '*;2". That gives ({…} like '*;1;*' OR {…} like  '*;2;*' OR {…} =
         ' '').
         If ed_Filial.Text <> "" Then
            If ed_Filial.Text.Contains(";") = True Then
               Formula = Formula & String.Format(" AND ({{SEL_ENTIDADES.DS_FILIAL_ENTIDADE}} like '*;{0};*' OR {{SEL_ENTIDADES.DS_FILIAL_ENTIDADE}} = '')", String.Join(";*' OR {SEL_ENTIDADES.DS_FILIAL_ENTIDADE} like  '*;", ed_Filial.Text.Split(";"c)))
            Else
               Formula = Formula & String.Format(" AND ({{SEL_ENTIDADES.DS_FILIAL_ENTIDADE}} like '*;{0};*' OR {{SEL_ENTIDADES.DS_FILIAL_ENTIDADE}} = '')", ed_Filial.Text)
            End If
         End If

         ' Index 0 keeps only active records and index 1 only inactive ones. Any other index adds
         ' no X_ATIVO clause.
         Select Case cmb_Status.SelectedIndex
            Case 0
               Formula = Formula & " AND {SEL_ENTIDADES.X_ATIVO} = TRUE"
            Case 1
               Formula = Formula & " AND {SEL_ENTIDADES.X_ATIVO} = FALSE"
         End Select

         ' Dots are removed from NR_CPFCNPJ and the remaining length is tested: exactly 12 for
         ' index 1, more than 12 for index 2. Any other index adds no clause.
         Select Case cmb_Tipo_Entidade.SelectedIndex
            Case 1
               Formula = Formula & " AND LEN(REPLACE({SEL_ENTIDADES.NR_CPFCNPJ}, "".""," & Chr(34) & Chr(34) & ")) = 12"
            Case 2
               Formula = Formula & " AND LEN(REPLACE({SEL_ENTIDADES.NR_CPFCNPJ}, "".""," & Chr(34) & Chr(34) & ")) > 12"
         End Select

         ' The exact text of the layout picks the extra clauses. A layout text that is not listed
         ' here adds nothing further.
         Select Case cmb_Layout.Text
            Case "Clientes",
                 "Clientes - Tipo",
                 "Clientes - Cidade",
                 "Clientes - Estado/UF",
                 "Aniversário - Clientes",
                 "Todos",
                 "Mala Direta",
                 "Evento"

               If cmb_Layout.Text <> "Todos" Then
                  Formula = Formula & " AND {SEL_ENTIDADES.X_CLIENTE} = TRUE"
               End If

               If Trim(txt_Tipo.Text) <> "" Then
                  Formula = Formula & " AND ({SEL_ENTIDADES.CD_TIPO} = " & Replace(txt_Tipo.Text, ";", " OR {SEL_ENTIDADES.CD_TIPO} = ") & ")"
               End If

               If Trim(txt_Grupo_Entidade.Text) <> "" Then
                  Formula = Formula & " AND ({SEL_ENTIDADES.CD_GRUPO} = " & Replace(txt_Grupo_Entidade.Text, ";", " OR {SEL_ENTIDADES.CD_GRUPO} = ") & ")"
               End If

               If Trim(txt_Cidade.Text) <> "" Then
                  Formula = Formula & " AND ({SEL_ENTIDADES.CD_CIDADE} = " & Replace(txt_Cidade.Text, ";", " OR {SEL_ENTIDADES.CD_CIDADE} = ") & ")"
               End If

               If Trim(txt_UF.Text) <> "" Then
                  Formula = Formula & " AND ({SEL_ENTIDADES.CD_ESTADO} = " & Replace(txt_UF.Text, ";", " OR {SEL_ENTIDADES.CD_ESTADO} = ") & ")"
               End If

               ' When the layout is "Clientes" and the status index is 3, the DT_CADASTRO range
               ' clauses are appended a second time.
               Select Case cmb_Layout.Text
                  Case "Clientes"
                     Select Case cmb_Status.SelectedIndex
                        Case 3
                           Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} >= CDATE(" & Chr(34) & txt_DtInicial.Text & Chr(34) & ")"
                           Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} <= CDATE(" & Chr(34) & txt_DtFinal.Text & Chr(34) & ")"
                     End Select
                  Case "Aniversário - Clientes"
                     ' Birthdays are compared as month*100+day, ignoring the year, with the day
                     ' and month read from fixed positions in dd/mm text. For example,
                     ' "15/03/2024" gives 3*100+15 = 315. A range such as 01/12 to 31/01 gives a
                     ' lower bound of 1201 and an upper bound of 131, which no birthday satisfies.
                     ' Text shorter than 5 characters or not numeric at those positions throws,
                     ' and the exception goes to the Catch.
                     Formula = Formula & " AND (MONTH({SEL_ENTIDADES.DT_ANIVERSARIO}) * 100 + DAY({SEL_ENTIDADES.DT_ANIVERSARIO})) >= " & (CInt(txt_DtInicial.Text.Substring(3, 2)) * 100 + CInt(txt_DtInicial.Text.Substring(0, 2))).ToString()
                     Formula = Formula & " AND (MONTH({SEL_ENTIDADES.DT_ANIVERSARIO}) * 100 + DAY({SEL_ENTIDADES.DT_ANIVERSARIO})) <= " & (CInt(txt_DtFinal.Text.Substring(3, 2)) * 100 + CInt(txt_DtFinal.Text.Substring(0, 2))).ToString()
               End Select

            Case "Fornecedores"
               Select Case cmb_Status.SelectedIndex
                  Case 3
                     Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} >= CDATE(" & Chr(34) & txt_DtInicial.Text & Chr(34) & ")"
                     Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} <= CDATE(" & Chr(34) & txt_DtFinal.Text & Chr(34) & ")"
               End Select

               ' The supplier layout adds the date clauses for status index 3 and always adds the
               ' X_FORNECEDOR restriction.
               Formula = Formula & " AND {SEL_ENTIDADES.X_FORNECEDOR} = TRUE"

            Case "Funcionários"
               Formula = Formula & " AND {SEL_ENTIDADES.X_FUNCIONARIO} = TRUE"

               ' For employees, the raw text of ed_Filial is compared with CD_FILIAL, in addition
               ' to the DS_FILIAL_ENTIDADE clause already added above.
               If Trim(ed_Filial.Text) <> "" Then
                  Formula = Formula & " AND {SEL_ENTIDADES.CD_FILIAL} = " & ed_Filial.Text
               End If
            Case "Vendedores"
               Formula = Formula & " AND {SEL_ENTIDADES.X_VENDEDOR} = TRUE"

            Case "Transportadores"
               Formula = Formula & " AND {SEL_ENTIDADES.X_TRANSPORTADOR} = TRUE"

            Case "Clientes - Vendedor"
               ' In this layout the filial comes from Codigo_Filial rather than from ed_Filial. A
               ' record matches on an empty list, an exact single code, or the code between
               ' semicolons inside a list.
               Formula = Formula & " AND ({SEL_ENTIDADES.DS_FILIAL_ENTIDADE} = '' OR {SEL_ENTIDADES.DS_FILIAL_ENTIDADE} = '" & Codigo_Filial & "' OR {SEL_ENTIDADES.DS_FILIAL_ENTIDADE} LIKE '*;" & Codigo_Filial & ";*')"
               Formula = Formula & " AND {SEL_ENTIDADES.X_CLIENTE} = TRUE "

               If Trim(txt_Tipo.Text) <> "" Then
                  Formula = Formula & " AND ({SEL_ENTIDADES.CD_TIPO} = " & Replace(txt_Tipo.Text, ";", " OR {SEL_ENTIDADES.CD_TIPO} = ") & ")"
               End If

               Select Case cmb_Status.SelectedIndex
                  Case 3
                     Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} >= CDATE (" & Chr(34) & txt_DtInicial.Text & Chr(34) & ")"
                     Formula = Formula & " AND {SEL_ENTIDADES.DT_CADASTRO} <= CDATE (" & Chr(34) & txt_DtFinal.Text & Chr(34) & ")"
               End Select

               ' The rename covers every clause built so far, including the shared ones, so the
               ' whole formula refers to SRE_REL_ENTIDADES. It must stay after the last append in
               ' this branch, or later clauses would keep the old table name.
               Formula = Replace(Formula, "SEL_ENTIDADES", "SRE_REL_ENTIDADES")

            Case "Eventos"

               ' Everything built above is discarded, and the formula is rebuilt against
               ' SRE_ENTIDADES_EVENTOS. Here the date range applies to DT_EVENTO instead of
               ' DT_CADASTRO, and the filial comes from Codigo_Filial. The classification filter
               ' and ed_Filial are not applied.
               Formula = ""
               Formula = "{SRE_ENTIDADES_EVENTOS.CD_ENTIDADE} > 0"
               Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.DS_FILIAL_ENTIDADE} = '' OR {SRE_ENTIDADES_EVENTOS.DS_FILIAL_ENTIDADE} = '" & Codigo_Filial & "' OR {SRE_ENTIDADES_EVENTOS.DS_FILIAL_ENTIDADE} LIKE '*;" & Codigo_Filial & ";*')"
               Formula = Formula & " AND {SRE_ENTIDADES_EVENTOS.DT_EVENTO} >= CDATE(" & Chr(34) & txt_DtInicial.Text & Chr(34) & ")"
               Formula = Formula & " AND {SRE_ENTIDADES_EVENTOS.DT_EVENTO} <= CDATE(" & Chr(34) & txt_DtFinal.Text & Chr(34) & ")"

               If Trim(txt_Entidade.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_ENTIDADE} = " & Replace(txt_Entidade.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_ENTIDADE} = ") & ")"
               End If

               If Trim(txt_Vendedor.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_VENDEDOR} = " & Replace(txt_Vendedor.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_VENDEDOR} = ") & ")"
               End If

               If Trim(txt_Regiao.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_REGIAO} = " & Replace(txt_Regiao.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_REGIAO} = ") & ")"
               End If

               If IsNumeric(txt_NrMelhor_Dia.Text) Then
                  Formula = Formula & " AND {SRE_ENTIDADES_EVENTOS.NR_MELHOR_DIA} = " & txt_NrMelhor_Dia.Text
               End If

               If Trim(txt_Carteira.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_CARTEIRA} = " & Replace(txt_Carteira.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_CARTEIRA} = ") & ")"
               End If

               If Trim(txt_Vendedor_Indicador_Venda.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_VENDEDOR_INDICADOR} = " & Replace(txt_Vendedor_Indicador_Venda.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_VENDEDOR_INDICADOR} = ") & ")"
               End If

               If Trim(txt_Transportador.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_TRANSPORTADOR} = " & Replace(txt_Transportador.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_TRANSPORTADOR} = ") & ")"
               End If

               ' This repeats the status and document-length rules from above, because the shared
               ' clauses were thrown away when this branch reset the formula.
               Select Case cmb_Status.SelectedIndex
                  Case 0
                     Formula = Formula & " AND {SRE_ENTIDADES_EVENTOS.X_ATIVO} = TRUE"
                  Case 1
                     Formula = Formula & " AND {SRE_ENTIDADES_EVENTOS.X_ATIVO} = FALSE"
               End Select

               Select Case cmb_Tipo_Entidade.SelectedIndex
                  Case 1
                     Formula = Formula & " AND LEN(REPLACE({SRE_ENTIDADES_EVENTOS.NR_CPFCNPJ}, "".""," & Chr(34) & Chr(34) & ")) = 12"
                  Case 2
                     Formula = Formula & " AND LEN(REPLACE({SRE_ENTIDADES_EVENTOS.NR_CPFCNPJ}, "".""," & Chr(34) & Chr(34) & ")) > 12"
               End Select

               ' Event results are always restricted to clients. The client filters and the four
               ' event-specific list filters follow this line.
               Formula = Formula & " AND {SRE_ENTIDADES_EVENTOS.X_CLIENTE} = TRUE"

               If Trim(txt_Tipo.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_TIPO} = " & Replace(txt_Tipo.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_TIPO} = ") & ")"
               End If

               If Trim(txt_Grupo_Entidade.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_GRUPO} = " & Replace(txt_Grupo_Entidade.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_GRUPO} = ") & ")"
               End If

               If Trim(txt_Cidade.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_CIDADE} = " & Replace(txt_Cidade.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_CIDADE} = ") & ")"
               End If

               If Trim(txt_UF.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_ESTADO} = " & Replace(txt_UF.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_ESTADO} = ") & ")"
               End If

               If Trim(txt_Tipo_Evento.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_TIPO_EVENTO} = " & Replace(txt_Tipo_Evento.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_TIPO_EVENTO} = ") & ")"
               End If

               If Trim(txt_Status_Evento.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_STATUS_EVENTO} = " & Replace(txt_Status_Evento.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_STATUS_EVENTO} = ") & ")"
               End If

               If Trim(txt_Origem_Evento.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_ORIGEM_EVENTO} = " & Replace(txt_Origem_Evento.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_ORIGEM_EVENTO} = ") & ")"
               End If

               If Trim(txt_Evento.Text) <> "" Then
                  Formula = Formula & " AND ({SRE_ENTIDADES_EVENTOS.CD_EVENTO} = " & Replace(txt_Evento.Text, ";", " OR {SRE_ENTIDADES_EVENTOS.CD_EVENTO} = ") & ")"
               End If

         End Select

         ' Ds_Formula_Relatorio is the hand-off to Relatorio, so it has to be assigned before that
         ' call.
         Ds_Formula_Relatorio = Formula

         Formula = String.Empty

         ' Relatorio runs only after validation has passed and the formula has been stored.
         Relatorio()

         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         ' Exceptions, including CDate or CInt failures on malformed dates, are reported together
         ' with this method's name. In that case "Pronto." is never written, so the status label
         ' keeps showing the waiting message.
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

End Class
