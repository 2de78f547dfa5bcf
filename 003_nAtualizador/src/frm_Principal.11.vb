' Runs a one-pass maintenance routine over the shared ADODB connection CnBanco, taking every SQL
' text, status message and key string from Texto by numeric key. It first gates on the server
' date, then runs one extra statement when a count is positive. It then walks a fixed list of 27
' keys, picks a table pair for each, and runs two built statements and up to two conditional ones,
' reporting progress in st_Status throughout. Any exception ends the routine and is passed to
' Trata_Erros.
Imports nAtualizador.Recursos.TextosCifrados
Imports ADODB
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Diversos"

    Private Sub Eventos_NFE()

        Try
            st_Status.Text = Texto(37014)

            ' DoEvents lets the status label repaint while the synchronous database calls block
            ' the UI thread.
            Application.DoEvents()

            Dim sData_Vencimento As String = Busca_DataHora_Servidor(1)

            ' CDate parses both strings with the current culture. A server date earlier than the
            ' stored limit skips all work, and a value CDate cannot parse throws into the Catch.
            If CDate(sData_Vencimento) < CDate(Texto(37097)) Then
                Exit Sub
            End If

            st_Status.Text = Texto(37118)
            Application.DoEvents()

            ' The extra statement runs only when Busca_Count reports at least one row.
            If Busca_Count(Texto(37221), "") > 0 Then

                st_Status.Text = Texto(37264)
                Application.DoEvents()

                CnBanco.Execute(Texto(37373))

            End If

            ' These are declared outside the loop, so an element that no case matched would reuse
            ' the previous element's pair. As written, every key from 37500 to 37630 in steps of 5
            ' appears in some case.
            Dim sSubTabela As String = ""
            Dim sAssunto As String = ""

            Dim tArray() As String = {Texto(37500), Texto(37505), Texto(37510), Texto(37515), Texto(37520), Texto(37525), Texto(37530), _
                                            Texto(37535), Texto(37540), Texto(37545), Texto(37550), Texto(37555), Texto(37560), _
                                            Texto(37565), Texto(37570), Texto(37575), Texto(37580), Texto(37585), Texto(37590), _
                                            Texto(37595), Texto(37600), Texto(37605), Texto(37610), Texto(37615), Texto(37620), _
                                            Texto(37625), Texto(37630)}
            Dim fNumero As Integer


            For fNumero = 0 To tArray.Length - 1

                Select Case tArray(fNumero)

                    ' Keys 37510 and 37615 also appear in the large grouped case below. Select
                    ' Case takes the first matching branch, so these single cases apply to them.
                    Case Texto(37510)

                        sSubTabela = Texto(37635)
                        sAssunto = Texto(37765)

                    Case Texto(37575)

                        sSubTabela = Texto(37888)
                        sAssunto = Texto(38024)

                    Case Texto(37545)

                        sSubTabela = Texto(38158)
                        sAssunto = Texto(38288)

                    Case Texto(37625)

                        sSubTabela = Texto(38415)
                        sAssunto = Texto(38563)

                    Case Texto(37620)

                        sSubTabela = Texto(38703)
                        sAssunto = Texto(38851)

                    Case Texto(37615)

                        sSubTabela = Texto(38983)
                        sAssunto = Texto(39137)

                    Case Texto(37580)

                        sSubTabela = Texto(39271)
                        sAssunto = Texto(39403)

                    Case Texto(37600)

                        sSubTabela = Texto(39533)
                        sAssunto = Texto(39673)

                    Case Texto(37560)

                        sSubTabela = Texto(39803)
                        sAssunto = Texto(39945)

                    Case Texto(37610)

                        sSubTabela = Texto(40072)
                        sAssunto = Texto(40228)

                    Case Texto(37595)

                        sSubTabela = Texto(40360)
                        sAssunto = Texto(40524)

                    Case Texto(37505), Texto(37565), Texto(37510), Texto(37525), Texto(37630), Texto(37615), _
                            Texto(37555), Texto(37590), Texto(37500), Texto(37515), Texto(37605), Texto(37570), _
                            Texto(37530)

                        sSubTabela = Texto(40664)
                        sAssunto = Texto(40834)

                    Case Texto(37585), Texto(37535), Texto(37520), Texto(37540), Texto(37550)

                        sSubTabela = Texto(40980)
                        sAssunto = Texto(41130)

                End Select

                st_Status.Text = Texto(41280)
                Application.DoEvents()

                ' Each element yields two statements that share a prefix and middle text, one
                ' built with sAssunto and one with sSubTabela, each ending in its own suffix.
                CnBanco.Execute(Texto(41379) & sAssunto & Texto(41468) & tArray(fNumero) & Texto(41503))
                CnBanco.Execute(Texto(41379) & sSubTabela & Texto(41468) & tArray(fNumero) & Texto(41616))

                st_Status.Text = Texto(41729)
                Application.DoEvents()

                ' This lookup repeats for every element. A non-numeric or empty result skips the
                ' statement, and a numeric one is appended to it.
                Dim sCampo As String = Busca_Campo_Tabela(Texto(41830), Texto(41849), Texto(41878))
                If IsNumeric(sCampo) Then
                    st_Status.Text = Texto(41927)
                    Application.DoEvents()
                    CnBanco.Execute(Texto(42071) & sCampo)
                End If

                st_Status.Text = Texto(42203)
                Application.DoEvents()
                sCampo = Busca_Campo_Tabela(Texto(41830), Texto(41849), Texto(42294))
                If IsNumeric(sCampo) Then

                    st_Status.Text = Texto(42339)
                    Application.DoEvents()
                    CnBanco.Execute(Texto(42473) & sCampo)

                End If

            Next fNumero

            st_Status.Text = Texto(24833)

        Catch ex As Exception

            ' The method name is appended so the report names this routine. Statements executed
            ' before the failure are not undone here, and later elements are not processed.
            Trata_Erros(ex.Message & Texto(1524) & System.Reflection.MethodBase.GetCurrentMethod.Name)

        End Try

    End Sub
#End Region

End Class
