' Runs a Windows Forms exercise on even and odd numbers. CreaProblema picks one of 32 problem
' kinds from the range set by ModuloBase.QualeEsercizio, loads a Flash movie (houses, book, number
' line or dice), fills its variables and stores the expected answer in NumeroEsatto. The student
' answers with Button1 (expected value 1) or Button2 (value 2), or types a number into
' TextBoxNumero. A right answer stops Timer1, writes the time and moves QuantiEserciziCompletati
' to the next row of ArchivioPerStampa; a wrong one appends the given answer to column 1 of the
' current row. Shown starts TimerAvvio, whose tick calls GeneraEsercizio, and PulsanteAvanti
' repeats it after each right answer, while dice problems learn their answer only from the movie's
' FSCommand event and StampaScheda writes the rows to an OpenOffice document or a PDF.
Imports LibBririvex

''' <summary>
''' The fields are shared by all the problem generators and answer handlers. NumeroEsatto holds
''' either the number to type or the button code (1 for Button1, 2 for Button2). NumeroPerPagina is
''' the page that Timer9 sends to the book movie. CalcolaDadi is True from the start of a dice
''' problem until the movie reports its throw, and ArchivioPerStampa has one row per exercise,
''' indexed by QuantiEserciziCompletati.
''' </summary>
Public Class FormEs01
    'Nome della cartella contenente i file flash
    Dim NomeCartellaSwf As String = My.Application.Info.DirectoryPath & "\swf\"

    'array per la registrazione dei risultati degli esercizi
    'colonna 0 conterrà il testo dell'esercizio
    'colonna 1 conterrà il numero degli errori
    'colonna 2 conterrà il tempo impiegato dall'allievo
    Dim ArchivioPerStampa(100, 2) As String

    'numero degli esercizi completati
    Dim QuantiEserciziCompletati As Integer = 0

    'generatore di numeri casuali
    Dim MioRandom As New Random()

    'conteggio del tempo
    Private Tempo As Integer = 0

    'caso problema
    Private CasoProblema As Integer = 0

    'numero esatto
    Private NumeroEsatto As Integer = 0


    'numero caricato nella pagina da inviare al flash
    Private NumeroPerPagina As Integer = 0

    'se è stata generata l'operazione con i dadi
    Private CalcolaDadi As Boolean = False


    ''' <summary>
    ''' On every repaint, the horizontal gradient is drawn straight onto the Graphics of the paint
    ''' event, so the background is redrawn whenever the form is invalidated.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        clsColoriForm.SfumaFormOrizzontale(clsColoriForm.QualiColori.Gradiente4, Me, e.Graphics)
    End Sub

#Region "Quando esco da questo form"
    ''' <summary>
    ''' Any speech that FormVoce is reading is stopped before FormMenu is shown again and this form
    ''' closes.
    ''' </summary>
    Private Sub mnuEsci_Click(sender As System.Object, e As System.EventArgs) Handles mnuEsci.Click
        FormVoce.InterrompiLettura()
        FormMenu.Show()
        Me.Close()
    End Sub
#End Region

#Region "Al caricamento della form"
    ''' <summary>
    ''' Load only prepares the controls; the first exercise is generated later through Shown and
    ''' TimerAvvio. Randomize seeds the VB Rnd generator, while the exercises draw from MioRandom,
    ''' which has its own seed.
    ''' </summary>
    Private Sub Me_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Randomize()

        Call ModuloBase.ImpostaForm(Me)
        CtrlEsattiErratiVerticale1.Azzera()

        'Immagine delle facce
        Call ImpostaImmaginiRinforzo()

        'pulsante da mostrare solo se il sistema è configurato per la
        '  sintesi vocale
        ButtonParla.Visible = My.Settings.UtilizzaSintesiVocale

        ' The instruction label gets a font from ModuloBase.CreaFont at the size it already has.
        LabelConsegna.Font = ModuloBase.CreaFont(CInt(LabelConsegna.Font.Size))

        'imposta l'aspetto della form
        NascondiPanel()
    End Sub

    ''' <summary>
    ''' Starts each exercise. Tempo is cleared so Timer1 counts from zero, and PulsanteAvanti stays
    ''' disabled until RispostaEsatta enables it again, so a new exercise can only be asked for
    ''' after a right answer. The problem is created before Timer1 starts.
    ''' </summary>
    Private Sub GeneraEsercizio()
        Tempo = 0
        PulsanteAvanti.Enabled = False
        CtrlEsattiErratiVerticale1.NessunaFaccia()

        Call CreaProblema()
        Timer1.Start()
    End Sub
#End Region

#Region "Le opzioni comuni a tutti gli esercizi"
    ''' <summary>
    ''' Hides both answer panels. Each CreaProblema method shows the one it needs, and
    ''' RispostaEsatta calls this so that no further answer is taken for a finished exercise: hidden
    ''' buttons cannot be clicked, and the number handlers test PanelNumero.Visible.
    ''' </summary>
    Private Sub NascondiPanel()
        PanelDuePulsanti.Visible = False
        PanelNumero.Visible = False
    End Sub

#End Region

#Region "Esercizi"

    ''' <summary>
    ''' Random.Next(min, max) never returns max. Case 1 draws 1 to 11, case 2 draws 12 to 20, case 3
    ''' draws 21 to 28, case 4 draws 29 to 32 and case 5 draws any of 1 to 32. For any other
    ''' QualeEsercizio, CasoProblema keeps its previous value; at first that is 0, which no branch
    ''' below handles.
    ''' </summary>
    Private Sub CreaProblema()
        'scelta del problema
        Select Case ModuloBase.QualeEsercizio
            Case 1
                CasoProblema = MioRandom.Next(1, 12)
            Case 2
                CasoProblema = MioRandom.Next(12, 21)
            Case 3
                CasoProblema = MioRandom.Next(21, 29)
            Case 4
                CasoProblema = MioRandom.Next(29, 33)
            Case 5
                CasoProblema = MioRandom.Next(1, 33)
        End Select
        ' Sends control to the generator for the drawn case. Each generator sets the movie, the
        ' instruction text, NumeroEsatto and the first text of the current archive row.
        Select Case CasoProblema
            Case 1
                Call CreaProblema1()
            Case 2
                Call CreaProblema2()
            Case 3
                Call CreaProblema3()
            Case 4
                Call CreaProblema4()
            Case 5
                Call CreaProblema5()
            Case 6
                Call CreaProblema6()
            Case 7
                Call CreaProblema7()
            Case 8
                Call CreaProblema8()
            Case 9
                Call CreaProblema9()
            Case 10
                Call CreaProblema10()
            Case 11
                Call CreaProblema11()
            Case 12
                Call CreaProblema12()
            Case 13
                Call CreaProblema13()
            Case 14
                Call CreaProblema14()
            Case 15
                Call CreaProblema15()
            Case 16
                Call CreaProblema16()
            Case 17
                Call CreaProblema17()
            Case 18
                Call CreaProblema18()
            Case 19
                Call CreaProblema19()
            Case 20
                Call CreaProblema20()
            Case 21
                Call CreaProblema21()
            Case 22
                Call CreaProblema22()
            Case 23
                Call CreaProblema23()
            Case 24
                Call CreaProblema24()
            Case 25
                Call CreaProblema25()
            Case 26
                Call CreaProblema26()
            Case 27
                Call CreaProblema27()
            Case 28
                Call CreaProblema28()
            Case 29
                Call CreaProblema29()
            Case 30
                Call CreaProblema30()
            Case 31
                Call CreaProblema31()
            Case 32
                Call CreaProblema32()
        End Select
    End Sub

    ''' <summary>
    ''' Shows five houses numbered NumeroTesto, +2, +4, +6 and +8. These all have the same parity,
    ''' so the first number decides the answer: PARI (1) when it is even, DISPARI (2) when it is
    ''' odd.
    ''' </summary>
    Private Sub CreaProblema1()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        Button1.Text = "PARI"
        Button2.Text = "DISPARI"
        ' Next(n) returns 0 to n - 1, so NumeroTesto runs from 0 to NumeroMassimo - 11 and the
        ' fifth house is at most NumeroMassimo - 3. With NumeroMassimo = 20, for example,
        ' NumeroTesto is 0 to 9 and the last house is at most 17.
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        ' This is a parity test through floating division. 8 / 2 = 4 equals CInt(4), so 8 is even.
        ' 7 / 2 = 3.5, and CInt(3.5) rounds to 4, which differs, so 7 is odd.
        If NumeroTesto / 2 = CInt(NumeroTesto / 2) Then
            NumeroEsatto = 1
        Else
            NumeroEsatto = 2
        End If
        LabelConsegna.Text = _
            "Betta sta guardando le case al margine della strada. È il lato con i numeri pari o quello con i numeri dispari?"
        ' The archive row opens with the instruction and " (", then lists the five numbers
        ' separated by " - " and closes with ") ". The chosen answer is appended later by the
        ' button handlers.
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        Dim NumeroPerStampa As Integer
        For i As Integer = 1 To 5
            ' The movie's house labels are the variables _root.num1.numero to _root.num5.numero,
            ' filled in the order of i.
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            NumeroPerStampa = NumeroTesto + (i - 1) * 2
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
            AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
        Next
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Same five houses as CreaProblema1. The houses being looked for are even, so SÌ (1) is right
    ''' when the shown numbers are even and NO (2) when they are odd.
    ''' </summary>
    Private Sub CreaProblema2()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        Button1.Text = "SÌ"
        Button2.Text = "NO"

        LabelConsegna.Text = _
            "Betta sta andando a trovare Gino. Sa che la sua casa ha un numero pari. È il lato della strada esatto? "
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        If NumeroTesto / 2 = CInt(NumeroTesto / 2) Then
            NumeroEsatto = 1
        Else
            NumeroEsatto = 2
        End If
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        Dim NumeroPerStampa As Integer
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            NumeroPerStampa = NumeroTesto + (i - 1) * 2
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
            AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
        Next
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Mirror of CreaProblema2 for an odd target: SÌ (1) is right when the shown numbers are odd,
    ''' so the values of NumeroEsatto are swapped.
    ''' </summary>
    Private Sub CreaProblema3()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        Button1.Text = "SÌ"
        Button2.Text = "NO"

        LabelConsegna.Text = _
            "Betta sta andando a trovare Osvaldo. Sa che la sua casa ha un numero dispari. È il lato della strada esatto? "
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        If NumeroTesto / 2 = CInt(NumeroTesto / 2) Then
            NumeroEsatto = 2
        Else
            NumeroEsatto = 1
        End If
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        Dim NumeroPerStampa As Integer
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            NumeroPerStampa = NumeroTesto + (i - 1) * 2
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
            AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
        Next
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Five consecutive even or odd house numbers, with the first one left blank in the movie. The
    ''' student must type it. For example, NumeroTesto = 6 shows blank, 8, 10, 12, 14 and expects 6,
    ''' and the archive row reads " ___  - 8 - 10 - 12 - 14) ".
    ''' </summary>
    Private Sub CreaProblema4()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        LabelConsegna.Text = _
          "Il numero sulla casa gialla è caduto. Betta è però riuscita ad indovinare. Sei capace anche tu? "
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            Dim NumeroPerStampa As Integer = NumeroTesto + (i - 1) * 2
            If i = 1 Then
                NumeroEsatto = NumeroPerStampa
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " ___ "
                ' Sending an empty string clears that house's label in the movie, and its value is
                ' kept only in NumeroEsatto.
                AxShockwaveFlash1.SetVariable(nomevariabile, "")
            Else
                AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            End If
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
        Next
        PanelNumero.Visible = True
        ' A failure to move focus is ignored, so the exercise still starts.
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as CreaProblema4, but the second house is blank. NumeroTesto = 6 shows 6, blank, 10,
    ''' 12, 14 and expects 8.
    ''' </summary>
    Private Sub CreaProblema5()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        LabelConsegna.Text = _
          "Il numero sulla casa azzurra è caduto. Betta è però riuscita ad indovinare. Sei capace anche tu? "
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            Dim NumeroPerStampa As Integer = NumeroTesto + (i - 1) * 2
            If i = 2 Then
                NumeroEsatto = NumeroPerStampa
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " ___ "
                AxShockwaveFlash1.SetVariable(nomevariabile, "")
            Else
                AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            End If
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
        Next
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as CreaProblema4, but the third house is blank. NumeroTesto = 3 shows 3, 5, blank, 9,
    ''' 11 and expects 7.
    ''' </summary>
    Private Sub CreaProblema6()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        LabelConsegna.Text = _
          "Il numero sulla casa rossa è caduto. Betta è però riuscita ad indovinare. Sei capace anche tu? "
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            Dim NumeroPerStampa As Integer = NumeroTesto + (i - 1) * 2
            If i = 3 Then
                NumeroEsatto = NumeroPerStampa
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " ___ "
                AxShockwaveFlash1.SetVariable(nomevariabile, "")
            Else
                AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            End If
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
        Next
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as CreaProblema4, but the fourth house is blank. NumeroTesto = 4 shows 4, 6, 8, blank,
    ''' 12 and expects 10.
    ''' </summary>
    Private Sub CreaProblema7()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        LabelConsegna.Text = _
          "Il numero sulla casa verde è caduto. Betta è però riuscita ad indovinare. Sei capace anche tu? "
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            Dim NumeroPerStampa As Integer = NumeroTesto + (i - 1) * 2
            If i = 4 Then
                NumeroEsatto = NumeroPerStampa
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " ___ "
                AxShockwaveFlash1.SetVariable(nomevariabile, "")
            Else
                AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            End If
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
        Next
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same as CreaProblema4, but the fifth and last house is blank. NumeroTesto = 1 shows 1, 3, 5,
    ''' 7, blank and expects 9.
    ''' </summary>
    Private Sub CreaProblema8()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        LabelConsegna.Text = _
          "Il numero sulla casa viola è caduto. Betta è però riuscita ad indovinare. Sei capace anche tu? "
        Dim NumeroTesto As Integer = MioRandom.Next(NumeroMassimo - 10)
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            Dim NumeroPerStampa As Integer = NumeroTesto + (i - 1) * 2
            If i = 5 Then
                NumeroEsatto = NumeroPerStampa
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " ___ "
                AxShockwaveFlash1.SetVariable(nomevariabile, "")
            Else
                AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            End If
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
        Next
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The houses start at an even N1. The loop below draws an odd N2 that is not within N1 to N1 +
    ''' 10. The odd house is on the other side of the street, so the answer is NO (2).
    ''' </summary>
    Private Sub CreaProblema9()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim N1 As Integer = MioRandom.Next(NumeroMassimo - 10)
        Do While N1 Mod 2 <> 0
            N1 = MioRandom.Next(NumeroMassimo - 10)
        Loop
        Dim N2 As Integer = MioRandom.Next(1, NumeroMassimo)
        ' Or and And here evaluate both sides. The loop repeats until N2 has the wanted parity and
        ' lies outside the shown numbers, so the asked number never appears among the five houses.
        Do While N2 Mod 2 = 0 Or (N2 >= N1 And N2 <= N1 + 10)
            N2 = MioRandom.Next(1, NumeroMassimo)
        Loop
        NumeroEsatto = 2
        LabelConsegna.Text = _
            "Betta sta andando a trovare Gino. Sa che abita al numero " & N2.ToString & ". È il lato della strada esatto? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        Dim NumeroPerStampa As Integer
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            NumeroPerStampa = N1 + (i - 1) * 2
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = _
                    ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
            AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
        Next
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Odd houses starting at N1 and an odd N2 outside N1 to N1 + 10. N2 is on the shown side, so
    ''' SÌ (1) is right.
    ''' </summary>
    Private Sub CreaProblema10()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim N1 As Integer = MioRandom.Next(NumeroMassimo - 10)
        Do While N1 Mod 2 = 0
            N1 = MioRandom.Next(NumeroMassimo - 10)
        Loop
        Dim N2 As Integer = MioRandom.Next(1, NumeroMassimo)
        Do While N2 Mod 2 = 0 Or (N2 >= N1 And N2 <= N1 + 10)
            N2 = MioRandom.Next(1, NumeroMassimo)
        Loop
        NumeroEsatto = 1
        LabelConsegna.Text = _
            "Betta sta andando a trovare Gino. Sa che abita al numero " & N2.ToString & ". È il lato della strada esatto? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        Dim NumeroPerStampa As Integer
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            NumeroPerStampa = N1 + (i - 1) * 2
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = _
                    ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
            AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
        Next
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Odd houses starting at N1 and an even N2 outside N1 to N1 + 10. N2 is on the other side, so
    ''' NO (2) is right.
    ''' </summary>
    Private Sub CreaProblema11()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim N1 As Integer = MioRandom.Next(NumeroMassimo - 10)
        Do While N1 Mod 2 = 0
            N1 = MioRandom.Next(NumeroMassimo - 10)
        Loop
        Dim N2 As Integer = MioRandom.Next(1, NumeroMassimo)
        Do While N2 Mod 2 <> 0 Or (N2 >= N1 And N2 <= N1 + 10)
            N2 = MioRandom.Next(1, NumeroMassimo)
        Loop
        NumeroEsatto = 2
        LabelConsegna.Text = _
            "Betta sta andando a trovare Gino. Sa che abita al numero " & N2.ToString & ". È il lato della strada esatto? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        Dim NumeroPerStampa As Integer
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            NumeroPerStampa = N1 + (i - 1) * 2
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = _
                    ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
            AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
        Next
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Book problem that turns forward and asks for the left page. In a spread the even page is on
    ''' the left and the next odd page on the right. NumeroPerPagina runs from 2 to NumeroMassimo -
    ''' 2 and N1 is 1 to 4 turns, and both are redrawn until NumeroPerPagina + 2 * N1 does not
    ''' exceed NumeroMassimo.
    ''' </summary>
    Private Sub CreaProblema12()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
        Dim N1 As Integer = MioRandom.Next(1, 5)
        Do While NumeroPerPagina + N1 * 2 > NumeroMassimo
            NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
            N1 = MioRandom.Next(1, 5)
        Loop
        ' For an even page, the left page after N1 turns is NumeroPerPagina + 2 * N1. For example,
        ' page 8 with 2 turns goes from spread 8-9 to 12-13, so the answer is 12.
        NumeroEsatto = NumeroPerPagina + N1 * 2
        If (NumeroPerPagina Mod 2 = 0) Then
            ' N1 = 1 uses the singular wording "una volta"; the text is otherwise the same.
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina una volta verso la fine del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina " & N1.ToString & " volte verso la fine del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            End If
        Else
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina una volta verso la fine del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina " & N1.ToString & " volte verso la fine del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            End If
            ' For an odd page, the spread starts one lower. Page 7 with 3 turns goes from spread
            ' 6-7 to 12-13, and 7 + 6 - 1 = 12.
            NumeroEsatto = NumeroEsatto - 1
        End If
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        ' The page number reaches the movie on Timer9's tick, not here right after Movie is
        ' assigned.
        Timer9.Start()
    End Sub

    ''' <summary>
    ''' Book problem that turns backward and asks for the right page. The loop keeps NumeroPerPagina
    ''' - 2 * N1 at 2 or more, so the spread reached stays at page 2 or after.
    ''' </summary>
    Private Sub CreaProblema13()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
        Dim N1 As Integer = MioRandom.Next(1, 5)
        Do While NumeroPerPagina - N1 * 2 < 2
            NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
            N1 = MioRandom.Next(1, 5)
        Loop
        NumeroEsatto = NumeroPerPagina - N1 * 2
        If (NumeroPerPagina Mod 2 = 0) Then
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina una volta verso l'inizio del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina " & N1.ToString & " volte verso l'inizio del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            End If
            ' For an even page, the right page is the odd page after the even one reached. Page 10
            ' with 2 turns goes from spread 10-11 to 6-7, and 10 - 4 + 1 = 7. For an odd page, no
            ' correction is needed: page 9 with 2 turns goes from 8-9 to 4-5, and 9 - 4 = 5.
            NumeroEsatto = NumeroEsatto + 1
        Else
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina una volta verso l'inizio del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina " & N1.ToString & " volte verso l'inizio del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            End If
        End If
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer9.Start()
    End Sub

    ''' <summary>
    ''' Book problem that turns backward and asks for the left page. The bounds are the same as in
    ''' CreaProblema13.
    ''' </summary>
    Private Sub CreaProblema14()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
        Dim N1 As Integer = MioRandom.Next(1, 5)
        Do While NumeroPerPagina - N1 * 2 < 2
            NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
            N1 = MioRandom.Next(1, 5)
        Loop
        ' For an even page, the left page is NumeroPerPagina - 2 * N1. For example, page 12 with 3
        ' turns goes from spread 12-13 to 6-7, so the answer is 6.
        NumeroEsatto = NumeroPerPagina - N1 * 2
        If (NumeroPerPagina Mod 2 = 0) Then
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina una volta verso l'inizio del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina " & N1.ToString & " volte verso l'inizio del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            End If
        Else
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina una volta verso l'inizio del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina " & N1.ToString & " volte verso l'inizio del libro, che pagina vedi sulla sinistra? (è il numero minore)  "
            End If
            ' For an odd page, one more is subtracted. Page 9 with 1 turn goes from spread 8-9 to
            ' 6-7, and 9 - 2 - 1 = 6.
            NumeroEsatto = NumeroEsatto - 1
        End If
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer9.Start()
    End Sub

    ''' <summary>
    ''' True/false: the statement says NumeroTesto is on the same side as NumeroPerPagina. Pages
    ''' share a side exactly when their parity matches, so VERO (1) is right for equal parity. For
    ''' example, 14 and 6 are both even, so the answer is 1, while 15 and 6 give 2. NumeroTesto is
    ''' redrawn until it differs from the page.
    ''' </summary>
    Private Sub CreaProblema15()
        Button1.Text = "VERO"
        Button2.Text = "FALSO"
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
        Dim NumeroTesto As Integer = MioRandom.Next(1, NumeroMassimo + 1)
        Do While NumeroTesto = NumeroPerPagina
            NumeroTesto = MioRandom.Next(1, NumeroMassimo + 1)
        Loop
        If NumeroTesto Mod 2 = NumeroPerPagina Mod 2 Then
            NumeroEsatto = 1
        Else
            NumeroEsatto = 2
        End If
        LabelConsegna.Text = _
            "La pagina " & NumeroTesto.ToString & " è sullo stesso lato della pagina " & _
            NumeroPerPagina.ToString & ". "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelDuePulsanti.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer9.Start()
    End Sub

    ''' <summary>
    ''' Same as CreaProblema15, with the two numbers swapped in the sentence. The parity comparison
    ''' does not depend on order, so NumeroEsatto is computed the same way.
    ''' </summary>
    Private Sub CreaProblema16()
        Button1.Text = "VERO"
        Button2.Text = "FALSO"
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
        Dim NumeroTesto As Integer = MioRandom.Next(1, NumeroMassimo + 1)
        Do While NumeroTesto = NumeroPerPagina
            NumeroTesto = MioRandom.Next(1, NumeroMassimo + 1)
        Loop
        If NumeroTesto Mod 2 = NumeroPerPagina Mod 2 Then
            NumeroEsatto = 1
        Else
            NumeroEsatto = 2
        End If
        LabelConsegna.Text = _
            "La pagina " & NumeroPerPagina.ToString & " è sullo stesso lato della pagina " & _
            NumeroTesto.ToString & ". "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelDuePulsanti.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer9.Start()
    End Sub

    Private Sub CreaProblema17()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "case.swf"
        Button1.Text = "SÌ"
        Button2.Text = "NO"
        Dim N1 As Integer = MioRandom.Next(NumeroMassimo - 10)
        Do While N1 Mod 2 <> 0
            N1 = MioRandom.Next(NumeroMassimo - 10)
        Loop
        Dim N2 As Integer = MioRandom.Next(1, NumeroMassimo)
        Do While (N2 Mod 2 <> 0) Or (N2 >= N1 And N2 <= N1 + 10)
            N2 = MioRandom.Next(1, NumeroMassimo)
        Loop
        NumeroEsatto = 1
        LabelConsegna.Text = _
            "Betta sta andando a trovare Gino. Sa che abita al numero " & N2.ToString & ". È il lato della strada esatto? "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " ("
        Dim NumeroPerStampa As Integer
        For i As Integer = 1 To 5
            Dim nomevariabile As String = "_root.num" & i.ToString.Trim & ".numero"
            NumeroPerStampa = N1 + (i - 1) * 2
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = _
                    ArchivioPerStampa(QuantiEserciziCompletati, 0) & NumeroPerStampa.ToString.Trim
            If i < 5 Then
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & " - "
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & ") "
            End If
            AxShockwaveFlash1.SetVariable(nomevariabile, NumeroPerStampa.ToString.Trim)
        Next
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' The answer is the number of forward turns, from 1 to 4. Next(NumeroMassimo - 1) gives a page
    ''' from 0 to NumeroMassimo - 2, and the loop keeps the target page NumeroPerPagina + 2 *
    ''' NumeroEsatto at NumeroMassimo or less. For example, page 5 with NumeroEsatto = 3 asks for
    ''' page 11 and expects 3.
    ''' </summary>
    Private Sub CreaProblema18()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(NumeroMassimo - 1)
        NumeroEsatto = MioRandom.Next(1, 5)
        Do While NumeroPerPagina + NumeroEsatto * 2 > NumeroMassimo
            NumeroPerPagina = MioRandom.Next(NumeroMassimo - 1)
            NumeroEsatto = MioRandom.Next(1, 5)
        Loop
        LabelConsegna.Text = _
            "Sei a pagina " & NumeroPerPagina.ToString & ". Quante volte devi girare pagina per leggere pagina " & _
            (NumeroPerPagina + NumeroEsatto * 2).ToString & "?"
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer9.Start()
    End Sub
    ''' <summary>
    ''' Backward version of CreaProblema18. The loop keeps the target page NumeroPerPagina - 2 *
    ''' NumeroEsatto at 1 or more. For example, page 9 with NumeroEsatto = 2 asks for page 5 and
    ''' expects 2.
    ''' </summary>
    Private Sub CreaProblema19()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(NumeroMassimo - 1)
        NumeroEsatto = MioRandom.Next(1, 5)
        Do While NumeroPerPagina - NumeroEsatto * 2 < 1
            NumeroPerPagina = MioRandom.Next(NumeroMassimo - 1)
            NumeroEsatto = MioRandom.Next(1, 5)
        Loop
        LabelConsegna.Text = _
            "Sei a pagina " & NumeroPerPagina.ToString & ". Quante volte devi girare pagina per leggere pagina " & _
            (NumeroPerPagina - NumeroEsatto * 2).ToString & "?"
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer9.Start()
    End Sub

    ''' <summary>
    ''' Book problem that turns forward and asks for the right page, with the same bounds as
    ''' CreaProblema12.
    ''' </summary>
    Private Sub CreaProblema20()
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "libro.swf"
        NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
        Dim N1 As Integer = MioRandom.Next(1, 5)
        Do While NumeroPerPagina + N1 * 2 > NumeroMassimo
            NumeroPerPagina = MioRandom.Next(2, NumeroMassimo - 1)
            N1 = MioRandom.Next(1, 5)
        Loop

        NumeroEsatto = NumeroPerPagina + N1 * 2
        If (NumeroPerPagina Mod 2 = 0) Then
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina una volta verso la fine del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & NumeroPerPagina.ToString & " e " & (NumeroPerPagina + 1).ToString & ". Se giri la pagina " & N1.ToString & " volte verso la fine del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            End If
            ' For an even page, one is added to reach the odd right page. Page 8 with 1 turn goes
            ' from spread 8-9 to 10-11, and 8 + 2 + 1 = 11. For an odd page, no correction is
            ' needed: page 7 with 1 turn goes from 6-7 to 8-9, and 7 + 2 = 9.
            NumeroEsatto = NumeroEsatto + 1
        Else
            If N1 = 1 Then
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina una volta verso la fine del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            Else
                LabelConsegna.Text = _
                    "Vedi le pagine " & (NumeroPerPagina - 1).ToString & " e " & NumeroPerPagina.ToString & ". Se giri la pagina " & N1.ToString & " volte verso la fine del libro, che pagina vedi sulla destra? (è il numero maggiore)  "
            End If
        End If
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer9.Start()
    End Sub

    ''' <summary>
    ''' Number-line riddle. NumeroEsatto is an even number from 2 to NumeroMassimo - 4. The numbers
    ''' strictly between E - 1 and E + 2 are E and E + 1, and only E is even. For example, E = 10
    ''' gives "between 9 and 12", and the answer is 10.
    ''' </summary>
    Private Sub CreaProblema21()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 <> 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop

        LabelConsegna.Text = _
                        "Sono tra il numero " & (NumeroEsatto - 1).ToString & " e il numero " & _
                        (NumeroEsatto + 2).ToString & ". Sono un numero pari. Che numero sono?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        ' Timer21 fills the number line on its tick, placing NumeroEsatto among the labels shown.
        Timer21.Start()
    End Sub
    ''' <summary>
    ''' Even E with bounds E - 2 and E + 1. The numbers between them are E - 1 (odd) and E, so the
    ''' answer is E. For example, E = 10 gives "between 8 and 11".
    ''' </summary>
    Private Sub CreaProblema22()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 <> 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop

        LabelConsegna.Text = _
                        "Sono tra il numero " & (NumeroEsatto - 2).ToString & " e il numero " & _
                        (NumeroEsatto + 1).ToString & ". Sono un numero pari. Che numero sono?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer21.Start()
    End Sub
    ''' <summary>
    ''' Odd E with bounds E - 2 and E + 1. The numbers between them are E - 1 (even) and E, so the
    ''' only odd one is E. For example, E = 7 gives "between 5 and 8".
    ''' </summary>
    Private Sub CreaProblema23()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 = 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop

        LabelConsegna.Text = _
                        "Sono tra il numero " & (NumeroEsatto - 2).ToString & " e il numero " & _
                        (NumeroEsatto + 1).ToString & ". Sono un numero dispari. Che numero sono?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer21.Start()
    End Sub
    ''' <summary>
    ''' Odd E with bounds E - 1 and E + 2. The numbers between them are E and E + 1 (even), so the
    ''' answer is E. For example, E = 7 gives "between 6 and 9".
    ''' </summary>
    Private Sub CreaProblema24()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 = 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop

        LabelConsegna.Text = _
                        "Sono tra il numero " & (NumeroEsatto - 1).ToString & " e il numero " & _
                        (NumeroEsatto + 2).ToString & ". Sono un numero dispari. Che numero sono?  "
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer21.Start()
    End Sub

    ''' <summary>
    ''' Odd E; N1 picks one of two wordings at random. E - 1 is even and E - 2 is odd, and in both
    ''' cases the next odd number is E. For example, E = 7 gives "after 6" or "after 5", and both
    ''' answers are 7.
    ''' </summary>
    Private Sub CreaProblema25()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 = 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop
        Dim N1 As Integer = MioRandom.Next(2)
        If N1 = 0 Then
            LabelConsegna.Text = _
                "Sono il primo numero dispari dopo il " & (NumeroEsatto - 1).ToString & ". Che numero sono?  "
        Else
            LabelConsegna.Text = _
                        "Sono il primo numero dispari dopo il " & (NumeroEsatto - 2).ToString & ". Che numero sono?  "
        End If

        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer21.Start()
    End Sub

    ''' <summary>
    ''' Even E; "after E - 1" (odd) or "after E - 2" (even) both lead to E as the next even number.
    ''' For example, E = 8 gives "after 7" or "after 6".
    ''' </summary>
    Private Sub CreaProblema26()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 <> 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop
        Dim N1 As Integer = MioRandom.Next(2)
        If N1 = 0 Then
            LabelConsegna.Text = _
                "Sono il primo numero pari dopo il " & (NumeroEsatto - 1).ToString & ". Che numero sono?  "
        Else
            LabelConsegna.Text = _
                        "Sono il primo numero pari dopo il " & (NumeroEsatto - 2).ToString & ". Che numero sono?  "
        End If

        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer21.Start()
    End Sub
    ''' <summary>
    ''' Even E, counting downward: the first even number before E + 1 or before E + 2 is E. For
    ''' example, E = 8 gives "before 9" or "before 10".
    ''' </summary>
    Private Sub CreaProblema27()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 <> 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop
        Dim N1 As Integer = MioRandom.Next(2)
        If N1 = 0 Then
            LabelConsegna.Text = _
                "Sono il primo numero pari prima del " & (NumeroEsatto + 1).ToString & ". Che numero sono?  "
        Else
            LabelConsegna.Text = _
                        "Sono il primo numero pari prima del " & (NumeroEsatto + 2).ToString & ". Che numero sono?  "
        End If

        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer21.Start()
    End Sub
    ''' <summary>
    ''' Odd E, counting downward: the first odd number before E + 1 or before E + 2 is E. For
    ''' example, E = 7 gives "before 8" or "before 9".
    ''' </summary>
    Private Sub CreaProblema28()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        TextBoxNumero.Text = ""
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "linea.swf"
        NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Do While NumeroEsatto Mod 2 = 0
            NumeroEsatto = MioRandom.Next(2, NumeroMassimo - 3)
        Loop
        Dim N1 As Integer = MioRandom.Next(2)
        If N1 = 0 Then
            LabelConsegna.Text = _
                "Sono il primo numero dispari prima del " & (NumeroEsatto + 1).ToString & ". Che numero sono?  "
        Else
            LabelConsegna.Text = _
                        "Sono il primo numero dispari prima del " & (NumeroEsatto + 2).ToString & ". Che numero sono?  "
        End If

        ArchivioPerStampa(QuantiEserciziCompletati, 0) = LabelConsegna.Text & " "
        PanelNumero.Visible = True
        Try
            TextBoxNumero.Focus()
        Catch ex As Exception
        End Try
        Timer21.Start()
    End Sub

    ''' <summary>
    ''' Dice problem. No answer exists yet, so CalcolaDadi blocks both buttons until the movie's
    ''' FSCommand gives the throw. FSCommand then sets NumeroEsatto to 1 (PARI) for an even sum and
    ''' 2 (DISPARI) for an odd one, and it writes the archive row.
    ''' </summary>
    Private Sub CreaProblema29()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "dadi.swf"
        CalcolaDadi = True
        Button1.Text = "PARI"
        Button2.Text = "DISPARI"

        LabelConsegna.Text = _
                        "Betta lancia i dati. La somma è pari o dispari? "
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Same flow as CreaProblema29. BETTA on Button1 wins on an even sum (1) and GINO on Button2 on
    ''' an odd one (2).
    ''' </summary>
    Private Sub CreaProblema30()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "dadi.swf"
        CalcolaDadi = True
        Button1.Text = "BETTA"
        Button2.Text = "GINO"

        LabelConsegna.Text = _
              "Betta e Gino giocano con i dadi. Pari vince Betta, dispari vince Gino. Chi vince?  "
        PanelDuePulsanti.Visible = True
    End Sub
    ''' <summary>
    ''' Same as CreaProblema29 but with the dadi3.swf movie; the answer still comes from the two
    ''' values of FSCommand.
    ''' </summary>
    Private Sub CreaProblema31()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "dadi3.swf"
        CalcolaDadi = True
        Button1.Text = "PARI"
        Button2.Text = "DISPARI"

        LabelConsegna.Text = _
                        "Betta lancia i dati. La somma è pari o dispari? "
        PanelDuePulsanti.Visible = True
    End Sub

    ''' <summary>
    ''' Same as CreaProblema30 but with the dadi3.swf movie.
    ''' </summary>
    Private Sub CreaProblema32()
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "vuota.swf"
        AxShockwaveFlash1.Movie = NomeCartellaSwf & "dadi3.swf"
        CalcolaDadi = True
        Button1.Text = "BETTA"
        Button2.Text = "GINO"

        LabelConsegna.Text = _
              "Betta e Gino giocano con i dadi. Pari vince Betta, dispari vince Gino. Chi vince?  "
        PanelDuePulsanti.Visible = True
    End Sub

#End Region

#Region "Le procedure comuni ma personalizzabili"
    ''' <summary>
    ''' Prepares the right/wrong control with white labels and the two reward images from the
    ''' settings. It is called once, from Load.
    ''' </summary>
    Private Sub ImpostaImmaginiRinforzo()
        CtrlEsattiErratiVerticale1.ColoreEtichette = Color.White
        CtrlEsattiErratiVerticale1.Azzera()
        CtrlEsattiErratiVerticale1.ImpostaImmagini( _
            My.Settings.ImmagineRinforzoSi, My.Settings.ImmagineRinforzoNo)
    End Sub

    ''' <summary>
    ''' Closes a correctly answered exercise. Callers stop Timer1 and append the answer to the row
    ''' text before calling it. Hiding the panels here stops further answers, and enabling
    ''' PulsanteAvanti is the only way to the next exercise.
    ''' </summary>
    Public Sub RispostaEsatta()
        NascondiPanel()
        CtrlEsattiErratiVerticale1.Esatto()
        PulsanteAvanti.Enabled = True


        Call SuonoSi()
        ' Column 2 stores Tempo \ 60, a double quote, Tempo Mod 60 and an apostrophe. For example,
        ' Tempo = 75 is written as 1"15'.
        ArchivioPerStampa(QuantiEserciziCompletati, 2) = (Tempo \ 60).ToString & Chr(34) & (Tempo Mod 60).ToString & "'"
        ' From here on, the next exercise writes into the next row of ArchivioPerStampa. When its
        ' rows are all used, it is copied into an archive with 100 rows more.
        QuantiEserciziCompletati = QuantiEserciziCompletati + 1
        ' Array.Copy treats 2-D arrays as one run in row order. Both arrays have three columns, so
        ' each old row lands on the same row index in the new one. When the counter reaches 101
        ' with the first 0 to 100 array, the new array has rows 0 to 201.
        If QuantiEserciziCompletati > ArchivioPerStampa.GetUpperBound(0) Then
            Dim NuovoArchivio(QuantiEserciziCompletati + 100, 2) As String
            Array.Copy(ArchivioPerStampa, NuovoArchivio, ArchivioPerStampa.Length)
            ArchivioPerStampa = NuovoArchivio
        End If
        ' Focus moves to PulsanteAvanti, so the next exercise can be started from the keyboard.
        PulsanteAvanti.Focus()
    End Sub

    ''' <summary>
    ''' A wrong answer leaves Timer1 running and the row counter unchanged: the student stays on the
    ''' same exercise and row until the right answer is given.
    ''' </summary>
    Public Sub RispostaErrata()
        CtrlEsattiErratiVerticale1.Errato()
        SuonoNo()
    End Sub
#End Region

#Region "Seguono le procedure comuni"

    ''' <summary>
    ''' Only the control is reset. ArchivioPerStampa and QuantiEserciziCompletati keep their rows,
    ''' so a later sheet still lists the exercises done before.
    ''' </summary>
    Private Sub mnuAzzera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAzzera.Click
        CtrlEsattiErratiVerticale1.Azzera()
    End Sub

    ''' <summary>
    ''' This button is enabled only by RispostaEsatta, so each new exercise follows a right answer.
    ''' </summary>
    Private Sub PulsanteAvanti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PulsanteAvanti.Click
        GeneraEsercizio()
    End Sub

    ''' <summary>
    ''' False means StampaScheda writes into a new document that is left open, with no PDF saved.
    ''' </summary>
    Private Sub ApriFoglioOpenOfficeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApriFoglioOpenOfficeToolStripMenuItem.Click
        StampaScheda(False)
    End Sub

    ''' <summary>
    ''' True means StampaScheda writes into a hidden document, saves it as a PDF and closes it.
    ''' </summary>
    Private Sub SalvaPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalvaPDFToolStripMenuItem.Click
        StampaScheda(True)
    End Sub

    ''' <summary>
    ''' Writes the results sheet. It checks for OpenOffice first and leaves with a message when it
    ''' is absent. It then adds the date, a title, the totals from the control, and for each
    ''' completed exercise its text, its wrong answers if any, and its time.
    ''' </summary>
    Private Sub StampaScheda(SePdf As Boolean)
        'controlla la presenza di OpenOffice
        If Not clsOO_Testo.ControllaPresenzaOpenOffice Then
            MsgBox("Non trovo OpenOffice installato su questo computer", MsgBoxStyle.Critical, Title:="Azione annullata")
            Return
        End If

        Dim testo As String
        Try
            If SePdf Then
                clsOO_Testo.CreaDocumentoNascosto()
            Else
                clsOO_Testo.CreaNuovoDocumento()
            End If
            clsOO_Testo.InserisciData()
            testo = "Pari e dispari"
            ' When MinuscoloMaiuscoloCorsivo is 1, the title and the exercise texts are written in
            ' upper case.
            If My.Settings.MinuscoloMaiuscoloCorsivo = 1 Then
                clsOO_Testo.InserisciTitolo(testo.ToUpper)
            Else
                clsOO_Testo.InserisciTitolo(testo)
            End If
            testo = "Esatti: " & CtrlEsattiErratiVerticale1.QuantiEsatti.ToString & "    Errati: " & CtrlEsattiErratiVerticale1.QuantiErrati.ToString
            clsOO_Testo.ScriviTesto(testo, 0)
            ' Only rows 0 to QuantiEserciziCompletati - 1 are written. The exercise in progress
            ' has no time yet and is left out, and with no completed exercise the loop writes
            ' nothing.
            For i As Integer = 0 To QuantiEserciziCompletati - 1
                If My.Settings.MinuscoloMaiuscoloCorsivo = 1 Then
                    ' The upper-case text is stored back into the archive, so the row stays upper
                    ' case in later sheets as well.
                    ArchivioPerStampa(i, 0) = ArchivioPerStampa(i, 0).ToUpper
                End If
                clsOO_Testo.Crea_OggCursoreTesto()
                clsOO_Testo.CursoreInFondo()
                clsOO_Testo.ScriviTesto("", 0)
                clsOO_Testo.ScriviTesto(ArchivioPerStampa(i, 0), 0)
                ' Concatenating with "" turns a row that never got a wrong answer (Nothing) into
                ' an empty string before Trim. The errors line is written only for rows where some
                ' wrong answer was recorded.
                If (ArchivioPerStampa(i, 1) & "").Trim > "" Then
                    clsOO_Testo.ScriviTesto("Errori:  " & ArchivioPerStampa(i, 1), 0)
                End If
                clsOO_Testo.ScriviTesto("Tempo:  " & ArchivioPerStampa(i, 2), 0)
                clsOO_Testo.ScriviTesto("", 0)
            Next
        Catch ex As Exception
            ' Writing stopped half way: the user is told, and the hidden document is closed
            ' without saving the PDF.
            MsgBox("La scheda non è stata scritta: " & ex.Message, MsgBoxStyle.Critical, Title:="Azione annullata")
            If SePdf Then clsOO_Testo.ChiudiDocumento()
            Return
        End Try
        ' The PDF is saved only after every row was written; the catch above returns before
        ' reaching here.
        If SePdf Then
            clsOO_Testo.SalvaPDF()
            clsOO_Testo.ChiudiDocumento()
        End If

    End Sub
#End Region

#Region "Sintesi vocale"

    ''' <summary>
    ''' Any current reading is stopped before the instruction is read. After a right answer, the
    ''' label also holds the answer given.
    ''' </summary>
    Private Sub ButtonParla_Click(sender As Object, e As EventArgs) Handles ButtonParla.Click
        FormVoce.InterrompiLettura()
        FormVoce.Parla(LabelConsegna.Text)
    End Sub
#End Region

    'gestisce il timer che fa scorrere il tempo
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Tempo counts Timer1 ticks; it is cleared in GeneraEsercizio and read by RispostaEsatta.
        Tempo = Tempo + 1
    End Sub

    ''' <summary>
    ''' The first exercise is not generated in Load. TimerAvvio delays it to a tick after the form
    ''' is on screen.
    ''' </summary>
    Private Sub FormEs01_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        TimerAvvio.Start()
    End Sub

    ''' <summary>
    ''' The timer is stopped first so that this tick runs only once.
    ''' </summary>
    Private Sub TimerAvvio_Tick(sender As Object, e As EventArgs) Handles TimerAvvio.Tick
        TimerAvvio.Stop()
        GeneraEsercizio()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' While the dice movie has not sent its throw yet, the answer is not known: the click is
        ' ignored.
        If CalcolaDadi Then Exit Sub
        ' Button1 is right when NumeroEsatto is 1. A right click adds the button text to the row
        ' text and to the label. A wrong click appends the text, followed by two spaces, to column
        ' 1, which StampaScheda prints as the errors.
        If NumeroEsatto = 1 Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & sender.text & " "
            LabelConsegna.Text = LabelConsegna.Text & sender.text
            'suono di conferma
            RispostaEsatta()
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & sender.text & "  "
            'Suono di sbaglio
            RispostaErrata()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Button1_Click for NumeroEsatto = 2. The dice check comes first here as well.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        If CalcolaDadi Then Exit Sub
        If NumeroEsatto = 2 Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & sender.text & " "
            LabelConsegna.Text = LabelConsegna.Text & sender.text
            'suono di conferma
            RispostaEsatta()
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & sender.text & "  "
            'Suono di sbaglio
            RispostaErrata()
        End If
    End Sub

#Region "TextBoxNumero"
    ''' <summary>
    ''' Only keys for which IsNumeric is true get through, along with Backspace (8), Ctrl+C (3) and
    ''' Enter (13). Every other key is marked as handled and does not reach the text.
    ''' </summary>
    Private Sub TextBoxNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxNumero.KeyPress
        'impedisce di inserire caratteri
        If Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Asc(e.KeyChar) <> 3 And Asc(e.KeyChar) <> 13 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Checks a typed answer when Enter is released. It does nothing while PanelNumero is hidden,
    ''' so after RispostaEsatta hides it, a further Enter is not counted twice. It also does nothing
    ''' on an empty box.
    ''' </summary>
    Private Sub TextBoxNumero_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBoxNumero.KeyUp
        If Not PanelNumero.Visible = True Then
            Exit Sub
        End If
        'non fa nulla se il TextBox è vuoto
        If TextBoxNumero.Text.Trim = "" Then
            Exit Sub
        End If

        'se viene premuto Invio
        If e.KeyCode = Keys.Enter Then
            ' The text has already been trimmed and checked as not empty, and the key filter above
            ' limits it to digits. It is compared as a number with NumeroEsatto, so "07" counts as
            ' 7.
            If CInt(TextBoxNumero.Text) = NumeroEsatto Then
                Timer1.Stop()
                ' Here sender is TextBoxNumero, so sender.text is the typed answer appended to the
                ' row and the label.
                ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & sender.text & " "
                LabelConsegna.Text = LabelConsegna.Text & sender.text
                'suono di conferma
                RispostaEsatta()
            Else
                ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & sender.text & "   "
                'Suono di sbaglio
                RispostaErrata()
            End If
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Mouse alternative to pressing Enter, with the same checks and the same archive and label
    ''' updates. It reads TextBoxNumero directly because sender is the button.
    ''' </summary>
    Private Sub PulsanteConfermaNumero_MouseUp(sender As Object, e As MouseEventArgs) Handles PulsanteConfermaNumero.MouseUp
        If Not PanelNumero.Visible = True Then
            Exit Sub
        End If
        'non fa nulla se il TextBox è vuoto
        If TextBoxNumero.Text.Trim = "" Then
            Exit Sub
        End If
        If CInt(TextBoxNumero.Text) = NumeroEsatto Then
            Timer1.Stop()
            ArchivioPerStampa(QuantiEserciziCompletati, 0) = ArchivioPerStampa(QuantiEserciziCompletati, 0) & TextBoxNumero.Text & " "
            LabelConsegna.Text = LabelConsegna.Text & TextBoxNumero.Text
            'suono di conferma
            RispostaEsatta()
        Else
            ArchivioPerStampa(QuantiEserciziCompletati, 1) = ArchivioPerStampa(QuantiEserciziCompletati, 1) & TextBoxNumero.Text & "   "
            'Suono di sbaglio
            RispostaErrata()
        End If
    End Sub


    ''' <summary>
    ''' Runs once per book problem. It sends NumeroPerPagina to the movie's TestoPagina.QualePagina
    ''' variable a tick after the movie was assigned.
    ''' </summary>
    Private Sub Timer9_Tick(sender As Object, e As EventArgs) Handles Timer9.Tick
        Timer9.Stop()
        AxShockwaveFlash1.SetVariable("TestoPagina.QualePagina", NumeroPerPagina.ToString.Trim)
    End Sub

    ''' <summary>
    ''' Runs once per number-line problem and fills the 21 labels ctrl0.numero to ctrl20.numero.
    ''' </summary>
    Private Sub Timer21_Tick(sender As Object, e As EventArgs) Handles Timer21.Tick
        Timer21.Stop()
        ' With NumeroMassimo = 20, the line always shows 0 to 20, and every answer drawn in cases
        ' 21 to 28 is at most 16, so it appears on the line.
        If NumeroMassimo = 20 Then
            'imposta con un numero da 0 a 20
            For i As Integer = 0 To 20
                AxShockwaveFlash1.SetVariable("ctrl" & i.ToString.Trim & ".numero", i.ToString.Trim)
            Next
        Else
            ' Outside the 0 to 20 case, the number line shows 21 consecutive numbers starting at
            ' NumeroEsatto - Scostamento. With Scostamento between 0 and 20, the answer lands on
            ' ctrl(Scostamento). For example NumeroEsatto = 50 and Scostamento = 6 show 44 on ctrl0
            ' through 64 on ctrl20, with 50 on ctrl6.
            Dim Scostamento As Integer = MioRandom.Next(21)
            ' A new offset is drawn until the first shown number is not negative and the first
            ' number + 21 is not above 99. Offsets up to 20 meet this for every answer up to 98.
            Do While (NumeroEsatto - Scostamento < 0) Or (NumeroEsatto - Scostamento + 21 > 99)
                Scostamento = MioRandom.Next(21)
            Loop
            For i As Integer = 0 To 20
                AxShockwaveFlash1.SetVariable("ctrl" & i.ToString.Trim & ".numero", _
                                              (i + (NumeroEsatto - Scostamento)).ToString.Trim)
            Next i
        End If

    End Sub


    'questo evento viene generato quando ho pari o dispari come scelta
    Private Sub AxShockwaveFlash1_FSCommand(sender As Object, e As AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent) Handles AxShockwaveFlash1.FSCommand
        ' Se CalcolaDadi = False, esce
        If Not CalcolaDadi Then Exit Sub

        'effettua il calcolo
        CalcolaDadi = False
        ' The movie sends two numbers as the command and its arguments, and they are added. For
        ' example, command "3" and args "4" give 7.
        Dim calcolo As Integer = CInt(e.command) + CInt(e.args)
        ' The whole row text is set here, replacing anything from earlier, as the instruction
        ' followed by the sum in brackets. The button handlers then append the right choice.
        ArchivioPerStampa(QuantiEserciziCompletati, 0) = _
            LabelConsegna.Text & " (" & CStr(calcolo) & ")"
        ' An even sum makes Button1 (PARI or BETTA) right, and an odd sum makes Button2 (DISPARI
        ' or GINO) right. For example, 7 gives 2.
        If calcolo Mod 2 = 0 Then
            NumeroEsatto = 1
        Else
            NumeroEsatto = 2
        End If
    End Sub
End Class
