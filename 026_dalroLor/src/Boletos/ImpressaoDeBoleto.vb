' Drives generation and reprinting of bank slips (boletos) for a set of instalments against one
' selected convenio. Callers choose the convenio through a constructor or AdicionarConvenio, and
' fill Boletos through AdicionarBoleto or ObterBoletos. They then set Novo or ReImpressao and
' Nr_Copias, and call ProcessarBoletos. That runs ExecutarImpressaoColetiva, which compares each
' instalment's existing convenio with the selected one and asks the user up front how to treat
' mismatches. Then, per instalment and in its own transaction, it either generates a new slip
' under the selected convenio or reprints under the stored one through jalneMex.Boleto. Errors are
' reported through Trata_Erros and not rethrown.
Namespace Boletos

    Public Class ImpressaoDeBoleto
        Implements System.ComponentModel.INotifyPropertyChanged

#Region " Atributos "

    ''' <summary>
    ''' Novo and ReImpressao are kept so that at most one is True, because each setter clears the
    ''' other when set to True. Both start False, and Novo picks the branches in
    ''' ExecutarImpressaoColetiva.
    ''' </summary>
    Private _Novo As Boolean = False
    Private _ReImpressao As Boolean = False
    Private _Nr_NossNumero As Long = 0
    ''' <summary>
    ''' Copies per slip, passed unchanged to every Gerar_Boleto_Bancario call; defaults to 1.
    ''' </summary>
    Private _Nr_Copias As Integer = 1
    Private _Convenio As Modelo.ConvenioBoleto
    ''' <summary>
    ''' Instalments to process. Every constructor replaces Nothing with an empty list, and
    ''' ObterBoletos replaces the whole list instead of appending to it.
    ''' </summary>
    Private _Boletos As IList(Of Modelo.ImprimirBoleto) = Nothing
    Private _ConexaoBd As ADODB.Connection

    Public Property Nr_NossNumero As Long
        Get
            Return _Nr_NossNumero
        End Get
        Set(value As Long)
            _Nr_NossNumero = value
        End Set
    End Property

    Public Property Nr_Copias As Integer
        Get
            Return _Nr_Copias
        End Get
        Set(value As Integer)
            _Nr_Copias = value
        End Set
    End Property

    Public Property Novo As Boolean
        Get
            Return _Novo
        End Get
        Set(value As Boolean)
            ' The change guard keeps the two setters from recursing: Novo = True calls ReImpressao
            ' = False, and that setter leaves Novo alone when given False. Setting Novo to False
            ' leaves ReImpressao as it is.
            If Not _Novo = value Then
                _Novo = value
                If value Then ReImpressao = False
            End If
        End Set
    End Property

    Public Property ReImpressao As Boolean
        Get
            Return _ReImpressao
        End Get
        Set(value As Boolean)
            ' Same guard as in Novo; setting ReImpressao to True clears Novo.
            If Not _ReImpressao = value Then
                _ReImpressao = value
                If value Then Novo = False
            End If
        End Set
    End Property

    Public Property Convenio As Modelo.ConvenioBoleto
        Get
            Return _Convenio
        End Get
        Set(value As Modelo.ConvenioBoleto)
            _Convenio = value
        End Set
    End Property

    Public Property Boletos As IList(Of Modelo.ImprimirBoleto)
        Get
            Return _Boletos
        End Get
        Set(value As IList(Of Modelo.ImprimirBoleto))
            _Boletos = value
        End Set
    End Property

    Public Property ConexaoBd As ADODB.Connection
        Get
            Return _ConexaoBd
        End Get
        Set(value As ADODB.Connection)
            _ConexaoBd = value
        End Set
    End Property

#End Region

#Region " Eventos "

    Private Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Construtores "

    ''' <summary>
    ''' Leaves Convenio Nothing, so AdicionarConvenio must run before ProcessarBoletos or
    ''' ValidaBoletosConvenioSelecionado, whose filters read Convenio.Cd_Convenio.
    ''' </summary>
    Public Sub New()
        Inicializar()
    End Sub

    Public Sub New(CdConvenio As Integer)
        Inicializar()
        Me.Convenio = Modelo.ConvenioBoleto.ObterConvenio(CdConvenio)
    End Sub

    ''' <summary>
    ''' Stores the connection in the shared dalroLor.ConexaoBd.CnBanco; this instance's ConexaoBd
    ''' property stays Nothing.
    ''' </summary>
    Public Sub New(conexao As ADODB.Connection)
        Inicializar()
        Global.dalroLor.ConexaoBd.CnBanco = conexao
    End Sub

#End Region

#Region " Métodos "

    ''' <summary>
    ''' Replaces Boletos with a new empty list, dropping any instalments already added.
    ''' </summary>
    Private Sub Inicializar()
        Me.Boletos = New List(Of Modelo.ImprimirBoleto)
    End Sub

    Private Sub OnPropertyChange(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Builds one tab-separated line per instalment for the message boxes. A nonzero CdLancamento
    ''' is printed on every line in place of each item's own Cd_Lancamento. With the default 0,
    ''' items (10, parcel 1, convenio 3) and (11, parcel 2, convenio 3) give two lines showing 10
    ''' and 11. On error it reports and returns an empty string.
    ''' </summary>
    Private Function ListaBoletosGerados(ListaDeBoletos As IList(Of Modelo.ImprimirBoleto), Optional CdLancamento As Long = 0) As String
        Dim boletosGerados As New System.Text.StringBuilder
        Try
            For Each bol In ListaDeBoletos
                boletosGerados.Append("   Lançamento: " & If(CdLancamento <> 0, CdLancamento, bol.Cd_Lancamento) & vbTab &
                                      "Parcela: " & bol.Nr_Parcela & vbTab &
                                      "Convênio: " & bol.Cd_Convenio).AppendLine()
            Next

            Return boletosGerados.ToString

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the Yes/No prompt for new slips when some instalments already have a slip under
    ''' another convenio. It holds a heading worded for one or many, the list from
    ''' ListaBoletosGerados, and the meaning of each answer: Yes generates new, No reprints.
    ''' </summary>
    Private Function VerificarBoletosExistentesReImpressao(ListaDeBoletos As IList(Of Modelo.ImprimirBoleto), Optional CdLancamento As Long = 0) As String
        Try
            Dim avisoImpressaoDebol, opcaoImprimir As String
            Dim mensagem As New System.Text.StringBuilder

            avisoImpressaoDebol = ""
            opcaoImprimir = ""
            If ListaDeBoletos.Count = 1 Then
                avisoImpressaoDebol = "Atenção!!" & vbNewLine & vbNewLine & "Existe Boleto Gerado para o Lançamento abaixo: "
                opcaoImprimir = "SIM - Gerar Novo Boleto." & vbNewLine & "NÃO - Reimprimir Boleto."
            Else
                avisoImpressaoDebol = "Atenção!! Existem Boletos Gerados para os Lançamentos abaixo: "
                opcaoImprimir = "SIM - Gerar Novos Boletos." & vbNewLine & "NÃO - Reimprimir Boletos."
            End If
            mensagem.AppendLine(avisoImpressaoDebol).Append(ListaBoletosGerados(ListaDeBoletos, CdLancamento)).Append(opcaoImprimir)
            Return mensagem.ToString
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the result of the last Gerar_Boleto_Bancario call, a negative value for a failed
    ''' instalment, or 0 when Boletos is empty. After a caught exception it ends without Return, so
    ''' it also yields 0.
    ''' </summary>
    Private Function ExecutarImpressaoColetiva(Formulario As Form, Arquivos_Conexao As jalneMex.Conexao, Optional utilizaPagarme As Boolean = False) As Long
        Dim Gerar_Boletos As New jalneMex.Boleto(Arquivos_Conexao)
        ' Splits instalments that already have a slip (Cd_Convenio > 0) into those under another
        ' convenio and those under the selected one; instalments with 0 are in neither list. With
        ' selected convenio 5 and items 0, 5 and 7, the first list holds 7 and the second holds 5.
        Dim ListaDeBoletosConvenioDiferente As IList(Of Modelo.ImprimirBoleto) = New List(Of Modelo.ImprimirBoleto)(Me.Boletos.Where(Function(bol) bol.Cd_Convenio > 0 AndAlso bol.Cd_Convenio <> Convenio.Cd_Convenio))
        Dim ListaDeBoletosConvenios As IList(Of Modelo.ImprimirBoleto) = New List(Of Modelo.ImprimirBoleto)(Me.Boletos.Where(Function(bol) bol.Cd_Convenio > 0 AndAlso bol.Cd_Convenio = Convenio.Cd_Convenio))
        Dim Ret_Boleto As Long = 0
        ' Both flags start False. PerguntaBoletosExistentes True means reprint under the
        ' instalment's own convenio. Imprimir_BoletosExistentes True means regenerate under the
        ' selected convenio where a slip already exists.
        Dim Imprimir_BoletosExistentes, PerguntaBoletosExistentes As Boolean
        Dim mensagem As New System.Text.StringBuilder
        Dim mensagemCobrancaBoleto As String = ""
        Imprimir_BoletosExistentes = False

        Try

            ' At most one question is asked before the loop, chosen in this order. For Novo with
            ' foreign-convenio slips, answering No (the default button) sets
            ' PerguntaBoletosExistentes, so those slips are reprinted instead of regenerated.
            If Me.Novo = True AndAlso ListaDeBoletosConvenioDiferente.Count > 0 Then
                If MsgBox(VerificarBoletosExistentesReImpressao(ListaDeBoletosConvenioDiferente), (vbYesNo + vbCritical + vbQuestion + vbDefaultButton2), My.Application.Info.Title) = MsgBoxResult.No Then
                    PerguntaBoletosExistentes = True
                End If

            ElseIf Me.Novo = True AndAlso Me.Boletos.Count > 0 AndAlso ListaDeBoletosConvenios.Count > 0 Then
                ' Reached only for Novo when every existing slip is under the selected convenio.
                ' The singular or plural wording follows the total Boletos count, and Yes makes
                ' the loop regenerate those slips.
                If MsgBox("ATENÇÃO!!!" & vbNewLine & vbNewLine &
                          "Já " & If(Me.Boletos.Count = 1, "existe Boleto Gerado ", "existem Boletos Gerados ") & "para o Convênio abaixo: " & vbNewLine &
                          "   Convênio: " & Me.Convenio.Cd_Convenio & " - " & Me.Convenio.Ds_Convenio & vbNewLine &
                          "Deseja Gerar Novos Boletos com o Convênio informado?",
                          (vbYesNo + vbQuestion + vbDefaultButton2), My.Application.Info.Title) = vbYes Then

                    Imprimir_BoletosExistentes = True
                Else

                    Imprimir_BoletosExistentes = False
                End If
            ElseIf Me.Novo = False AndAlso ListaDeBoletosConvenioDiferente.Count > 0 Then
                ' When reprinting with foreign-convenio slips, Yes sets PerguntaBoletosExistentes
                ' so they are reprinted under their stored convenio. No makes the loop generate
                ' them under the selected one.
                If MsgBox("ATENÇÃO!!!" & vbNewLine & vbNewLine &
                          "IMPOSSÍVEL REIMPRIMIR OS LANÇAMENTOS ABAIXO COM O CONVÊNIO SELECIONADO." & vbNewLine &
                          ListaBoletosGerados(ListaDeBoletosConvenioDiferente) & vbNewLine &
                          "O CONVÊNIO SELECIONADO É DIFERENTE DO QUE O BOLETO FOI GERADO." & vbNewLine &
                          "Deseja Re-Imprimir utilizando o convênio com boleto gerado?",
                          (vbYesNo + vbCritical + vbQuestion + vbDefaultButton2), My.Application.Info.Title) = vbYes Then
                    PerguntaBoletosExistentes = True
                Else

                    PerguntaBoletosExistentes = False
                End If
            End If

            ' Each instalment runs in its own transaction: started here, committed after a
            ' non-negative result and cancelled on a negative one. If a start fails, the method
            ' returns the previous instalment's result and earlier commits stay in place.
            For Each Linha As Modelo.ImprimirBoleto In Me.Boletos

                If Not Transacao_Iniciar(Formulario) Then
                    Return Ret_Boleto
                End If

                ' No slip yet and Novo: generate under the selected convenio without asking.
                If Me.Novo = True AndAlso Linha.Cd_Convenio = 0 Then
                    Ret_Boleto = Gerar_Boletos.Gerar_Boleto_Bancario(Me.Convenio.Cd_Convenio, Linha.Nr_Nosso_Numero, Me.Nr_Copias, True, False, Formulario.Name, Linha.Cd_Lancamento, Linha.Nr_Parcela, False, False, "")

                ElseIf Me.Novo = False AndAlso Linha.Cd_Convenio = 0 Then
                    ' A reprint was requested but no slip exists, so the user is asked per
                    ' instalment. Answering No leaves Ret_Boleto at the previous non-negative
                    ' value, or 0, so the empty transaction is committed.
                    If MsgBox("Não Existe Boleto Gerado para o Lançamento abaixo: " & vbNewLine &
                        "   Lançamento: " & Linha.Cd_Lancamento & vbTab & " Parcela: " & Linha.Nr_Parcela & vbNewLine &
                        "Deseja Gerar um Novo Boleto com o Convênio informado?",
                        (vbYesNo + vbQuestion + vbDefaultButton2), My.Application.Info.Title) = vbYes Then

                        Ret_Boleto = Gerar_Boletos.Gerar_Boleto_Bancario(Me.Convenio.Cd_Convenio, Linha.Nr_Nosso_Numero, Me.Nr_Copias, True, False, Formulario.Name, Linha.Cd_Lancamento, Linha.Nr_Parcela, False, False, "")
                    End If

                ElseIf (Me.Novo = False AndAlso PerguntaBoletosExistentes <> False) Or (Me.Novo = False AndAlso Linha.Cd_Convenio = Me.Convenio.Cd_Convenio) Or (Me.Novo = True AndAlso PerguntaBoletosExistentes <> False AndAlso Linha.Cd_Convenio = Me.Convenio.Cd_Convenio) Or (Me.Novo = True AndAlso PerguntaBoletosExistentes <> False AndAlso Linha.Cd_Convenio <> Me.Convenio.Cd_Convenio) Then

                    ' Reprint under the instalment's stored convenio, with the fourth and fifth
                    ' arguments False and True. This runs when the user chose to reprint, or on a
                    ' reprint whose slip is already under the selected convenio. Example: Novo,
                    ' selected 5, item under 7, first question answered No.
                    Ret_Boleto = Gerar_Boletos.Gerar_Boleto_Bancario(Linha.Cd_Convenio, Linha.Nr_Nosso_Numero, Me.Nr_Copias, False, True, Formulario.Name, Linha.Cd_Lancamento, Linha.Nr_Parcela, False, False, "")

                ElseIf (Me.Novo = True AndAlso PerguntaBoletosExistentes = False AndAlso Linha.Cd_Convenio <> Me.Convenio.Cd_Convenio) Or (Me.Novo = False AndAlso PerguntaBoletosExistentes = False AndAlso Linha.Cd_Convenio <> Me.Convenio.Cd_Convenio) Then
                    ' Regenerate under the selected convenio with the ninth argument True, for a
                    ' slip under another convenio when reprinting was not chosen. Example: Novo,
                    ' selected 5, item under 7, first question answered Yes.
                    Ret_Boleto = Gerar_Boletos.Gerar_Boleto_Bancario(Me.Convenio.Cd_Convenio, Linha.Nr_Nosso_Numero, Me.Nr_Copias, True, False, Formulario.Name, Linha.Cd_Lancamento, Linha.Nr_Parcela, True, False, "")

                ElseIf Me.Novo = True AndAlso Imprimir_BoletosExistentes <> False Then
                    ' The remaining Novo cases hold a slip under the selected convenio. They are
                    ' regenerated if the second question was answered Yes; otherwise the next
                    ' branch reprints them under their stored convenio.
                    Ret_Boleto = Gerar_Boletos.Gerar_Boleto_Bancario(Me.Convenio.Cd_Convenio, Linha.Nr_Nosso_Numero, Me.Nr_Copias, True, False, Formulario.Name, Linha.Cd_Lancamento, Linha.Nr_Parcela, True, False, "")

                ElseIf Me.Novo = True AndAlso Imprimir_BoletosExistentes = False Then
                    Ret_Boleto = Gerar_Boletos.Gerar_Boleto_Bancario(Linha.Cd_Convenio, Linha.Nr_Nosso_Numero, Me.Nr_Copias, False, False, Formulario.Name, Linha.Cd_Lancamento, Linha.Nr_Parcela, False, False, "")
                Else

                    Ret_Boleto = -1
                End If

                ' A negative result cancels only the current instalment's transaction.
                If Ret_Boleto < 0 Then
                    Call Transacao_Cancelar(Formulario)
                    MsgBox("ATENÇÃO..." & vbNewLine & "Ocorreu um Inconsistência na Geração do Boleto!" & vbNewLine & "Por Favor Tente Novamente.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                    ' Returns the failure to the caller. It also skips the provider messages
                    ' gathered for earlier instalments. Those instalments stay committed.
                    Return Ret_Boleto
                Else
                    ' A failed commit ends processing and returns this instalment's non-negative
                    ' result.
                    If Not Transacao_Finalizar(Formulario) Then
                        Return Ret_Boleto
                    End If

                End If

                ' Payment requests are sent only after the instalment is committed. Returned
                ' messages from every instalment are collected and shown in a single box after the
                ' loop.
                If utilizaPagarme = True Then
                    Dim vlrRetornoBoleto = New Mivorio.Empresarial.Negocios.Integracoes.PagarMe.IntegracaoPagarMeServico(Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia()).EnvioPedidoPagamentoParcela(Linha.Cd_Lancamento, Linha.Cd_Id)
                    If Not IsNothing(vlrRetornoBoleto) AndAlso vlrRetornoBoleto.Mensagens.Count > 0 Then

                        For Each msg In vlrRetornoBoleto.Mensagens
                            mensagemCobrancaBoleto = mensagemCobrancaBoleto & msg & $"{vbNewLine}"
                        Next
                    End If
                End If
            Next
            If Not String.IsNullOrEmpty(mensagemCobrancaBoleto) Then
                MsgBox(mensagemCobrancaBoleto, vbExclamation + vbOKOnly, My.Application.Info.Title)
            End If

            Return Ret_Boleto

        Catch ex As Exception
            ' Cancels the transaction open for the form, then reports the error.
            Call Transacao_Cancelar(Formulario)
            Trata_Erros(ex.Message & vbNewLine & "Classe: " & GetType(ImpressaoDeBoleto).Name & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""), "", Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Loads the convenio by code; with InicializarBoletos True it also empties Boletos so a new
    ''' batch can be built. If ObterConvenio throws, the previous Convenio stays in place.
    ''' </summary>
    Public Sub AdicionarConvenio(CdConvenio As Integer, Optional InicializarBoletos As Boolean = False)
        Try
            Me.Convenio = Modelo.ConvenioBoleto.ObterConvenio(CdConvenio)

            If InicializarBoletos Then
                Inicializar()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Classe: " & GetType(ImpressaoDeBoleto).Name & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""), "", Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Appends one instalment found by CdLancamento and NrParcela, wrapping the result of
    ''' ObterBoleto in a new ImprimirBoleto. The list is created first if it is Nothing.
    ''' </summary>
    Public Sub AdicionarBoleto(CdLancamento As Long, NrParcela As Integer)
        Try
            If IsNothing(Me.Boletos) Then
                Me.Boletos = New List(Of Modelo.ImprimirBoleto)
            End If
            Me.Boletos.Add(New Modelo.ImprimirBoleto(Modelo.ImprimirBoleto.ObterBoleto(CdLancamento, NrParcela)))

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Replaces Boletos with rows chosen by the calling form's Name. The first group of forms
    ''' filters by CD_NOTA_FATURAMENTO, the second by CD_LANCAMENTO, and the third by CD_LANCAMENTO
    ''' and NR_PARCELA. NrParcela is used only in the third case.
    ''' </summary>
    Public Sub ObterBoletos(Formulario As Form, CdLancamento As Long, Optional NrParcela As Integer = 0)
        Dim Estrutura As String = ""
        Try
            If IsNothing(Me.Boletos) Then
                Me.Boletos = New List(Of Modelo.ImprimirBoleto)
            End If

            If Not String.IsNullOrWhiteSpace(Formulario.Name.ToString) AndAlso Not String.IsNullOrEmpty(Formulario.Name.ToString) Then

                Select Case Formulario.Name.ToString

                    Case "frm_Notas_Faturamento", "frm_Notas_Faturamento_Simplificado", "frm_Pedidos_Faturamento_Agrupado", "frm_Notas_Faturamento_Dinamico",
                         "frm_Notas_Faturamento_NFSe", "frm_Outras_Notas"
                        Estrutura = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_NOTA_FATURAMENTO = " & CdLancamento
                    Case "frm_Financeiro_Titulos_AReceber", "frm_Financeiro_GNRE"
                        Estrutura = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_LANCAMENTO = " & CdLancamento
                    Case "frm_Financeiro_Boletos_Impressao_Coletiva", "frm_Financeiro_Agrupamento_Fatura"
                        Estrutura = "SELECT * FROM DBO.SRE_FINANCEIRO_BOLETOS_PARCELAS WHERE CD_LANCAMENTO = " & CdLancamento & " AND NR_PARCELA = " & NrParcela

                End Select
            End If
            ' Runs for every form name; for a name outside every case the query text reaches
            ' ObterListaBoletos unset. CdLancamento is passed along as well.
            Me.Boletos = New List(Of Modelo.ImprimirBoleto)(Modelo.ImprimirBoleto.ObterListaBoletos(Estrutura, CdLancamento))

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Classe: " & GetType(ImpressaoDeBoleto).Name & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""), "", Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Public entry point for the batch. ExecutarImpressaoColetiva catches its own errors, so this
    ''' Catch sees only what escapes it, and the Function then yields 0.
    ''' </summary>
    Public Function ProcessarBoletos(Formulario As Form, Arquivos_Conexao As jalneMex.Conexao, Optional utilizaPagarme As Boolean = False) As Long
        Try

            Return ExecutarImpressaoColetiva(Formulario, Arquivos_Conexao, utilizaPagarme)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Classe: " & GetType(ImpressaoDeBoleto).Name & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""), "", Nothing)
        End Try
    End Function

    ''' <summary>
    ''' True only when every instalment already has a slip under the selected convenio. With
    ''' selected 5 and items under 5, 5 and 0, the count is 2 of 3, so False; an empty Boletos gives
    ''' 0 = 0, so True. Errors return False.
    ''' </summary>
    Public Function ValidaBoletosConvenioSelecionado() As Boolean
        Dim Bol_Imprimir As Boolean = False
        Try
            Dim countConvenios As Integer = New List(Of Modelo.ImprimirBoleto)(Me.Boletos.Where(Function(bol) bol.Cd_Convenio > 0 AndAlso bol.Cd_Convenio = Convenio.Cd_Convenio)).Count

            If countConvenios = Me.Boletos.Count Then
                Bol_Imprimir = True
            End If

            Return Bol_Imprimir

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Classe: " & GetType(ImpressaoDeBoleto).Name & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " & If(ex.InnerException IsNot Nothing, ex.InnerException.ToString, ""), "", Nothing)
            Return False
        End Try
    End Function

#End Region

    End Class

End Namespace
