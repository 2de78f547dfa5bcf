' Settles the titles of the entity in txt_Entidade from this form. The write-off button reloads
' the payable and receivable write-off models from the database, revalidates the screen and checks
' the accounting period. After the user confirms, it records both write-offs and then opens one
' new payable entry for the balance shown in lbl_SaldoPagar. CarregarModeloBaixa builds a model
' and its item lines from one query. GerarContaAPagar saves the payable header and splits its
' value into instalments, using the day table of the chosen payment form. These methods share
' form-level state such as the model codes, Cd_Carteira_APagar, Cd_FormaPgto_APagar and
' documentosGeradosObservacao, and each reports its errors through Trata_Erros instead of
' throwing.
Imports nMivorio.ServicosBancarios
Imports ADODB
Imports Mivorio.Extricom

Imports System.Windows.Forms

Partial Public Class frm_Financeiro_Acerto_Cooperados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a model whose header comes from the first row of the view and whose item list has
    ''' one entry per row, ordered by CD_ITEM. The code passes through Val, so a non-numeric code
    ''' becomes 0. When no row matches, the header fields are those of a newly constructed
    ''' Modelo_Baixa_Titulos and the item list is Nothing. On any error the recordset is closed, the
    ''' error is reported and the function returns Nothing.
    ''' </summary>
    Private Function CarregarModeloBaixa(ByVal modelo As String) As Modelo_Baixa_Titulos

        Dim cModelo As Modelo_Baixa_Titulos = Nothing
        Dim mModelo As New Modelo_Baixa_Titulos
        Dim mItens As New List(Of Modelo_Baixa_Titulo_Itens)
        Dim rsDados As New ADODB.Recordset
        Dim vSQL As String = ""

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Modelo Baixa."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            vSQL = "SELECT * FROM DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (CD_MODELO = " & Val(modelo) & ") ORDER BY CD_MODELO"

            With rsDados

                ' A client-side cursor is used so that RecordCount holds the real row count, which
                ' the check below depends on.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    .ActiveConnection = cnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End If

                vSQL = "SELECT * FROM SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (CD_MODELO = " & Val(modelo) & ") ORDER BY CD_MODELO, CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsDados, vSQL)

                vSQL = String.Empty

                ' The header is read once from the current row, the first one, before the loop
                ' moves on; that same row also yields the first item.
                If .RecordCount > 0 Then

                    'PREENCHER MODELO MENSAGEM - ESSENCIAIS
                    mModelo = New Modelo_Baixa_Titulos().criarModeloBaixa _
                                (
                                    !CD_MODELO,
                                    !DS_MODELO,
                                    !X_STATUS,
                                    !CD_USUARIO,
                                    !DT_CADASTRO,
                                    !CD_USUARIOAT,
                                    !DT_ATUALIZACAO,
                                    Nothing
                                    )

                    'PREENCHER ITENS DOS MODELOS BAIXA
                    mItens = New List(Of Modelo_Baixa_Titulo_Itens)

                    While Not .EOF

                        mItens.Add(New Modelo_Baixa_Titulo_Itens().criarItensModeloBaixa _
                                   (
                                       !CD_ID,
                                       !CD_ITEM,
                                       !CD_CONTA_CORRENTE,
                                       !CD_MOEDA,
                                       !CD_HISTORICO,
                                       !CD_CONTA_CONTABIL,
                                       !NR_PERCENTUAL,
                                       !CD_USUARIO,
                                       !DS_LOGIN,
                                       !DT_CADASTRO,
                                       !CD_USUARIOAT,
                                       !DS_LOGINAT,
                                       !DT_ATUALIZACAO
                                   ))

                        .MoveNext()

                    End While

                Else
                    ' A model with no rows therefore carries a null item list, not an empty one.
                    mItens = Nothing
                End If

                .Close()

            End With

            vSQL = String.Empty
            rsDados = Nothing

            ' The returned object is a second instance that copies the header fields and adds the
            ' item list, because the header built above was created with Nothing for its items.
            cModelo = New Modelo_Baixa_Titulos().criarModeloBaixa(mModelo.Cd_Modelo, _
                                               mModelo.Ds_Modelo, _
                                               mModelo.X_Status, _
                                               mModelo.Cd_Usuario, _
                                               mModelo.Dt_Cadastro, _
                                               mModelo.Cd_UsuarioAt, _
                                               mModelo.Dt_Atualizacao, _
                                               mItens _
                                               )

            Return cModelo

        Catch ex As Exception
            Fechar_Recordset(rsDados)
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Both models are reloaded from Cd_Modelo_APagar and Cd_Modelo_AReceber on every click. An
    ''' empty code leaves whatever model was loaded before in place.
    ''' </summary>
    Private Sub btn_Baixar_Click(sender As Object, e As EventArgs) Handles btn_Baixar.Click

        Try

            frm_Principal.st_Status.Text = "Aguarde... Validando Dados Obrigatórios."
            System.Windows.Forms.Application.DoEvents()

            If Cd_Modelo_APagar <> "" Then
                ModeloBaixaAPagar = CarregarModeloBaixa(Cd_Modelo_APagar)
            End If

            If Cd_Modelo_AReceber <> "" Then
                ModeloBaixaAReceber = CarregarModeloBaixa(Cd_Modelo_AReceber)
            End If

            'REVALIDAR BAIXA
            '------------------------------------------------------------------------------------------------------------
            Dim vMensagemDadosInvalidos As String = ValidarDados()

            ' Any non-empty message from ValidarDados stops the write-off before anything is
            ' written.
            If vMensagemDadosInvalidos <> "" Then
                MsgBox(vMensagemDadosInvalidos,
                       vbInformation,
                       My.Application.Info.Title)
                Exit Sub
            End If

            'VERIFICAR SE E POSSIVEL FECHAR NO PERIODO CONTABIL FISCAL
            '------------------------------------------------------------------------------------------------------------
            If Get_Situacao_Periodo_Contabil_Fiscal _
                            (
                                Codigo_Empresa,
                                Codigo_Filial,
                                Busca_DataHora_Servidor(1)
                            ) = True Then Exit Sub

            'PERGUNTAR SE DESEJA PROSSEGUIR
            '------------------------------------------------------------------------------------------------------------
            If MsgBox("Será efetuada baixa dos títulos selecionados e gerado novo lançamento de contas a pagar no valor: R$ " & Me.lbl_SaldoPagar.Text & vbCrLf & vbCrLf & _
                      "Confirma?",
                       vbYesNo + vbDefaultButton2 + vbQuestion,
                       My.Application.Info.Title) = vbNo Then Exit Sub

            'GRAVAR BAIXA
            '------------------------------------------------------------------------------------------------------------
            documentosGeradosObservacao = String.Empty

            ' Reaching this point means the period check did not return True and the user
            ' confirmed; No is the default button, so pressing Enter cancels.
            ' documentosGeradosObservacao was cleared just before, and GerarContaAPagar writes
            ' whatever it holds into the new entry's DS_OBS, so the two Gravar calls run first.
            GravarAPagar()
            GravarAReceber()

            'GERAR CONTAS A PAGAR REFERENTE A SOMA DO SALDO
            Dim codLancamento As String = GerarContaAPagar()

            ' GerarContaAPagar returns an empty string after an error, so no success message
            ' appears in that case.
            If codLancamento <> String.Empty Then
                MsgBox($"Operação finalizada. Lancamento: {codLancamento}", vbInformation,
                           My.Application.Info.Title)
            End If

            ' The search is re-run after every completed write-off, whether or not an entry number
            ' came back.
            Call btn_Pesquisar_Click(sender, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name,
                             Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Saves one payable header for the balance of the entity in txt_Entidade, then inserts one
    ''' instalment per row of the payment form's day table. The result is the CD_LANCAMENTO the
    ''' saved row holds after Update. NR_DOCUMENTO instead receives the number returned by
    ''' Busca_MaxItem.
    ''' </summary>
    Private Function GerarContaAPagar() As String

        ''declaração de numero de lancamento
        GerarContaAPagar = String.Empty

        Dim rsDados As ADODB.Recordset
        Dim rsAux As ADODB.Recordset

        Dim vSQL As String, vMetodo As String
        Dim vValor As Double, vRestoOrigem As Double, vExtra As Double

        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
            System.Windows.Forms.Application.DoEvents()

            rsDados = New ADODB.Recordset
            With rsDados

                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                .ActiveConnection = cnBanco

                vSQL = ""

                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' The filter CD_LANCAMENTO = 0 opens an empty, updatable set that serves only to
                ' append the new header row through AddNew.
                vSQL = "SELECT * FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = 0)"
                .Open(vSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                vSQL = String.Empty

                'GERAR NUMERO DO PROXIMO LANCAMENTO
                GerarContaAPagar = Busca_MaxItem("CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR")

                ' VL_TITULO takes the label text directly and relies on implicit conversion. Both
                ' date fields use Busca_DataHora_Servidor(1), as the instalment due dates below
                ' do.
                .AddNew()
                !Cd_Usuario = Codigo_Usuario
                !CD_ORIGEM_DADOS = 0
                !Cd_UsuarioAt = Codigo_Usuario
                !CD_EMPRESA = Codigo_Empresa
                !CD_FORNECEDOR = Me.txt_Entidade.Text
                !CD_FILIAL = Codigo_Filial
                !NR_DOCUMENTO = GerarContaAPagar
                !DS_ESPECIE = "AC" 'ACERTO
                !DT_LANCAMENTO = Busca_DataHora_Servidor(1) 'date
                !DT_EMISSAO = Busca_DataHora_Servidor(1) 'date
                !CD_CARTEIRA = Cd_Carteira_APagar
                !CD_FORMA_PAGAMENTO = Cd_FormaPgto_APagar
                !DS_OBS = $"Lançamento Ref. Acerto Financeiro Cooperados - {documentosGeradosObservacao}"
                !VL_TITULO = Me.lbl_SaldoPagar.Text
                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)
                .Update()
                ' The instalments take the entry number the table gave the header.
                GerarContaAPagar = CStr(!CD_LANCAMENTO)
                .Close()

            End With

            frm_Principal.st_Status.Text = "Aguarde... Verificando Método Títulos Vencidos Fim Semana."
            System.Windows.Forms.Application.DoEvents()
            vMetodo = Busca_Campo_Tabela _
                        (
                            System.Reflection.MethodInfo.GetCurrentMethod.Name,
                            Me.Name,
                            "NR_METODO_TITULOS_VENCIDO_FIM_SEMANA",
                            "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                            "CD_FORMA_PAGAMENTO = " & Val(Cd_FormaPgto_APagar)
                        )
            ' A missing or non-numeric weekend method becomes "0" before it is passed to
            ' Calcula_Vencimento_Titulo_Fim_Semana.
            If Not IsNumeric(vMetodo) Then vMetodo = "0"

            frm_Principal.st_Status.Text = "Aguarde... Lançando parcelas."
            System.Windows.Forms.Application.DoEvents()

            'TRATAR PARCELAS
            rsAux = New ADODB.Recordset
            With rsAux
                .ActiveConnection = cnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Each row becomes one instalment: NR_DIAS sets its due offset and CD_ITEM its
                ' instalment number. If the payment form has no rows, the header stays saved with
                ' no instalments.
                vSQL = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & Val(Cd_FormaPgto_APagar) & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, , rsAux, vSQL)
                vSQL = String.Empty

                If .RecordCount > 0 Then
                    'TRATAR PARCELAS 
                    If Me.lbl_SaldoPagar.Text > 0 Then
                        ' The balance is split evenly and formatted to two decimals. The following
                        ' Left then keeps the text up to two places after the decimal comma found
                        ' in the Standard format. Example: 100.00 over 3 rows gives 33.33.
                        vValor = Format((Me.lbl_SaldoPagar.Text / .RecordCount), "0.00")
                        vValor = Strings.Left(vValor, InStr(1, Format(vValor, "Standard"), ",", CompareMethod.Binary) + 2)
                        'CONTABILIDADE DE POSSIVEL DIVIDA
                        vRestoOrigem = Format((Me.lbl_SaldoPagar.Text - (vValor * .RecordCount)), "0.00")
                        ' vRestoOrigem becomes the part the even split leaves over, in whole
                        ' cents, and it can be positive or negative. In the example 100.00 - 99.99
                        ' = 0.01, which gives 1.
                        vRestoOrigem = Math.Round(vRestoOrigem * 100)
                    End If

                    ' vValor stays 0 when the balance is not above zero. The message below is then
                    ' shown and no instalment is written, while the header saved above remains and
                    ' its number is still returned.
                    If vValor > 0 Then
                        Dim melhorDia As String = Format(Calcula_Melhor_Dia(Me.txt_Entidade.Text), "00")

                        Do While Not .EOF

                            ' AbsolutePosition counts from 1, so the first |vRestoOrigem| rows
                            ' each gain or lose one cent, and the instalments add back up to the
                            ' balance. Example: 100.00 over 3 gives 33.34, 33.33, 33.33. With
                            ' 200.00 over 3 each share is 66.67 and the leftover is -1, so the
                            ' first becomes 66.66.
                            If vRestoOrigem > 0 Then
                                If vRestoOrigem >= .AbsolutePosition Then
                                    vExtra = 0.01
                                Else
                                    vExtra = 0
                                End If
                            ElseIf vRestoOrigem < 0 Then
                                If vRestoOrigem * -1 >= .AbsolutePosition Then
                                    vExtra = -0.01
                                Else
                                    vExtra = 0
                                End If
                            End If

                            ' The base due date is the server date plus the row's NR_DIAS, held as
                            ' a string.
                            Dim dtVenc As String = Busca_DataHora_Servidor(1).AddDays(!NR_DIAS)

                            'DEFINICAO DA DATA DE VENCIMENTO (OPCAO DO DIA PADRAO DE PAGAMENTO) juros
                            If IsNumeric(melhorDia) Then

                                ' A positive best day from Calcula_Melhor_Dia replaces the day of
                                ' the base due date, keeping its month and year.
                                If CDbl(melhorDia) > 0 Then

                                    Dim autoDay As String = melhorDia
                                    Dim autoMonth As String = DatePart(DateInterval.Month, CDate(dtVenc))
                                    Dim autoYear As String = DatePart(DateInterval.Year, CDate(dtVenc))
                                    Dim MaxDay As String = DateTime.DaysInMonth(autoYear, autoMonth)

                                    ' A best day past the end of the month falls back to the
                                    ' month's last day; for example, 31 in a 30-day month becomes
                                    ' 30.
                                    If autoDay > MaxDay Then autoDay = MaxDay

                                    ' The date is rebuilt as day/month/year, and the CDate calls
                                    ' below read it back in that order.
                                    dtVenc = autoDay & "/" & autoMonth & "/" & autoYear

                                    'ajustando vencimento caso caia em feriado ou fim de semana
                                    Calcula_Vencimento_Titulo_Fim_Semana(Me, vMetodo, Cd_FormaPgto_APagar, dtVenc)

                                    ' The due date is sent as yyyy/MM/dd with CONVERT style 102,
                                    ' and the value has its decimal comma replaced by a dot. SQL
                                    ' Server therefore reads both the same way whatever the
                                    ' client's regional format.
                                    cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                                    "(    CD_LANCAMENTO, " &
                                                    "                 CD_USUARIO, " &
                                                    "             CD_USUARIOAT, " &
                                                    "            NR_PARCELA, " &
                                                    "                  DT_VENCIMENTO, " &
                                                    "                                                                VL_PARCELA) VALUES " &
                                                    "                                             (" & GerarContaAPagar & ", " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", " & .Fields!Cd_Item.Value & ", CONVERT(DATETIME, '" & Format(CDate(dtVenc), "yyyy/MM/dd") & "',102), " & Replace(vValor + vExtra, ",", ".") & ")")

                                Else

                                    'ajustando vencimento caso caia em feriado ou fim de semana
                                    Calcula_Vencimento_Titulo_Fim_Semana(Me, vMetodo, Cd_FormaPgto_APagar, dtVenc)

                                    ' Same insert as above; only the day-of-month replacement is
                                    ' skipped, because the best day is zero or less.
                                    cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                                    "(    CD_LANCAMENTO, " &
                                                    "                 CD_USUARIO, " &
                                                    "             CD_USUARIOAT, " &
                                                    "            NR_PARCELA, " &
                                                    "                  DT_VENCIMENTO, " &
                                                    "                                                                VL_PARCELA) VALUES " &
                                                    "                                             (" & GerarContaAPagar & ", " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", " & .Fields!Cd_Item.Value & ", CONVERT(DATETIME, '" & Format(CDate(dtVenc), "yyyy/MM/dd") & "',102), " & Replace(vValor + vExtra, ",", ".") & ")")

                                End If

                            Else

                                'ajustando vencimento caso caia em feriado ou fim de semana
                                Calcula_Vencimento_Titulo_Fim_Semana(Me, vMetodo, Cd_FormaPgto_APagar, dtVenc)

                                ' Same insert again, used when the best day is not numeric.
                                cnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                                "(    CD_LANCAMENTO, " &
                                                "                 CD_USUARIO, " &
                                                "             CD_USUARIOAT, " &
                                                "            NR_PARCELA, " &
                                                "                  DT_VENCIMENTO, " &
                                                "                                                                VL_PARCELA) VALUES " &
                                                "                                             (" & GerarContaAPagar & ", " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", " & .Fields!Cd_Item.Value & ", CONVERT(DATETIME, '" & Format(CDate(dtVenc), "yyyy/MM/dd") & "',102), " & Replace(vValor + vExtra, ",", ".") & ")")

                            End If

                            .MoveNext()

                        Loop

                    Else
                        MsgBox("Documento sem Valor Financeiro.", vbCritical, My.Application.Info.Title)
                    End If
                    ' The split values are reset once all rows are processed.
                    vValor = 0
                    vRestoOrigem = 0
                    vExtra = 0
                End If

                .Close()

            End With
            rsAux = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            ' Errors are reported here and not rethrown. The caller receives an empty number.
            GerarContaAPagar = String.Empty
            ' Nothing in this method removes a header or instalments that were already saved
            ' before the failure.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name,
                             Me.Name)
        End Try

    End Function

End Class
