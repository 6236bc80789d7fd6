' Builds stock-card records from the main form's data grid, passes them with connection data to
' ZalKarty.ZalozKarty, and continues with card updates once that object reports back. ZalozKarty
' copies the grid into a column-by-row string array. It maps each row through the 1-based column
' numbers set on Hlavni and fills the sale price from a unit-price column or, failing that, from
' the first non-zero total column. It then resolves supplier, IČ and database, drops duplicates
' and starts the creation. The EndZalozKarty handler checks settings and either runs
' AktualizujKarty or shows the error and re-enables Hlavni; automat and bDejZas carry state
' between the two.
Imports PJK

Public Class ObsluhaZalozKarty
    ''' <summary>
    ''' Rows collected by ZalozKarty; it is replaced by the deduplicated list just before being
    ''' sent.
    ''' </summary>
    Dim poleZas As New List(Of DataZasoby)
    ''' <summary>
    ''' Declared WithEvents so EndZalozKarty runs when this object raises its completion event.
    ''' </summary>
    WithEvents ZalKarty As New ZalozKarty
    Dim Cis As New Cisla
    ''' <summary>
    ''' Set by ZalozKarty and read again in EndZalozKarty, which runs later from the event; automat
    ''' also decides whether the end is written to the log.
    ''' </summary>
    Dim automat As Boolean = False
    Dim bDejZas As Boolean = False
    Dim fileWork As New FileWork

    ''' <summary>
    ''' Keeps the first item of each Kod, Id and Ean combination and preserves order; a later item
    ''' is dropped only if all three equal those of a kept item. Example: A(Kod 1, Ean x), B(Kod 1,
    ''' Ean y), C(Kod 1, Ean x) with equal Id give A and B. An empty input returns an empty list.
    ''' </summary>
    Private Function DeleteDupl(p2d As List(Of DataZasoby)) As List(Of DataZasoby)
        Dim p2dNew As New List(Of DataZasoby)
        For i = 0 To p2d.Count - 1
            If p2dNew.Count = 0 Then
                p2dNew.Add(p2d(i))
            Else
                Dim got As Boolean = True
                For j = 0 To p2dNew.Count - 1

                    If p2d(i).Kod = p2dNew.Item(j).Kod And
                        p2d(i).Id = p2dNew.Item(j).Id And
                        p2d(i).Ean = p2dNew.Item(j).Ean Then
                        got = False
                        Exit For
                    End If
                Next
                If got = True Then
                    p2dNew.Add(p2d(i))
                End If
                End If
        Next
        Return p2dNew
    End Function

    ''' <summary>
    ''' Treats Nothing and any value equal to zero as no price, so DejCenuADph leaves the item
    ''' untouched and the next total column can be tried.
    ''' </summary>
    Private Function KontrCena(cena As String) As Boolean
        Dim Out As Boolean
        If IsNothing(cena) Then
            Out = False
        Else
            If CDbl(cena) = 0 Then Out = False Else Out = True
        End If
        Return Out
    End Function

    Private Sub DejCenuADph(sloupec As Integer, radek As Integer, mn As Double, ByRef itemZas As DataZasoby,
                       dph As String, nakup As Boolean, p2d As Object)

        ' The cell is passed through Cis.DejCisloVypocet before the zero check; p2d is indexed
        ' column first, like p2dData.
        Dim Cena As String = Cis.DejCisloVypocet(p2d(sloupec, radek))
        If KontrCena(Cena) Then
            If nakup Then
                ' mn is the quantity dividing a total into a unit price; with mn zero or negative
                ' the total is kept whole. Every caller here passes 1, so a cell of 121 gives 121.
                If mn > 0 Then
                    itemZas.CenaZaMjNakup = CDbl(Cena) / mn
                Else
                    itemZas.CenaZaMjNakup = Cena
                End If
                ' The result goes through Cis.DejCisloPohoda; the VAT rate is set only when a
                ' non-zero price was found, and then overwrites any rate taken from the VAT
                ' column.
                itemZas.CenaZaMjNakup = Cis.DejCisloPohoda(itemZas.CenaZaMjNakup)
                itemZas.DPHNakup = dph
            Else
                If mn > 0 Then
                    itemZas.CenaZaMjProdej = CDbl(Cena) / mn
                Else
                    itemZas.CenaZaMjProdej = Cena
                End If
                itemZas.CenaZaMjProdej = Cis.DejCisloPohoda(itemZas.CenaZaMjProdej)
                itemZas.DPHProdej = dph
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads everything through Hlavni, which stays disabled until EndZalozKarty re-enables it on
    ''' error or hands over to AktualizujKarty.
    ''' </summary>
    Public Sub ZalozKarty(automat As Boolean, bDejZas As Boolean)
        Me.automat = automat
        Me.bDejZas = bDejZas
        Hlavni.Enabled = False
        With Hlavni
            Dim cutRow As Integer = CInt(.NUDCutRow.Value)

            Dim gvData As Object = .GVData
            ' Column-by-row copy of the grid with DBNull cells turned into empty strings, so the
            ' text-box comparisons and the empty-cell price check work on strings.
            Dim p2dData(gvData.Columns.Count - 1, gvData.rows.Count - 1) As String
            For i = 0 To gvData.rows.Count - 1

                For j = 0 To gvData.Columns.Count - 1
                    If IsDBNull(gvData.item(j, i).value) Then
                        p2dData(j, i) = ""
                    Else
                        p2dData(j, i) = gvData.item(j, i).value
                    End If
                Next
            Next
            ' Last row index to process: the bottom cutRow rows are skipped. With 10 rows and
            ' cutRow 2, rows 0 to 7 are read; if cutRow reaches the row count the loop does not
            ' run.
            Dim pocRadky As Integer = p2dData.GetLength(1) - 1 - cutRow
            Dim pocZas As Integer = 0


            ' pocZas is 0, so this outer loop runs once and its body does not use sloupec.
            For sloupec = 0 To pocZas
                For radek = 0 To pocRadky

                    Dim itemZas As New DataZasoby
                    Dim co As Integer = -1
                    ' Each NUD value is a 1-based column number with 0 meaning not mapped;
                    ' subtracting 1 gives the array column.
                    If .NUDKodZas.Value > 0 Then
                        co = CInt(.NUDKodZas.Value - 1)
                        itemZas.Kod = p2dData(co, radek)
                    End If

                    If .NUDEANZas.Value > 0 Then
                        co = CInt(.NUDEANZas.Value - 1)
                        itemZas.Ean = p2dData(co, radek)
                    End If
                    ' A mapped Upr column is read after the base column and overwrites it, here
                    ' for EAN; names and order names follow the same order.
                    If .NUDUprEan.Value > 0 Then
                        co = CInt(.NUDUprEan.Value - 1)
                        itemZas.Ean = p2dData(co, radek)
                    End If

                    If .NUDNazZas.Value > 0 Then
                        co = CInt(.NUDNazZas.Value - 1)
                        itemZas.Name = p2dData(co, radek)
                    End If
                    If .NUDUprNazev.Value > 0 Then
                        co = CInt(.NUDUprNazev.Value - 1)
                        itemZas.Name = p2dData(co, radek)
                    End If
                    If .NUDObjNaz.Value > 0 Then
                        co = CInt(.NUDObjNaz.Value - 1)
                        itemZas.ObjNazev = p2dData(co, radek)
                    End If
                    If .NUDUprObjNazev.Value > 0 Then
                        co = CInt(.NUDUprObjNazev.Value - 1)
                        itemZas.ObjNazev = p2dData(co, radek)
                    End If

                    If .NUDNote.Value > 0 Then
                        co = CInt(.NUDNote.Value - 1)
                        itemZas.Note = p2dData(co, radek)
                    End If

                    ' The cell is compared with each of the four rate texts in turn; if two text
                    ' boxes hold the same text the later check wins. A cell matching none leaves
                    ' both rates unset.
                    If .NUDDph.Value > 0 Then
                        co = CInt(.NUDDph.Value - 1)
                        If p2dData(co, radek) = .TBDph0.Text Then
                            itemZas.DPHNakup = "none"
                            itemZas.DPHProdej = "none"
                        End If
                        If p2dData(co, radek) = .TBDph1.Text Then
                            itemZas.DPHNakup = "low"
                            itemZas.DPHProdej = "low"
                        End If
                        If p2dData(co, radek) = .TBDph2.Text Then
                            itemZas.DPHNakup = "third"
                            itemZas.DPHProdej = "third"
                        End If
                        If p2dData(co, radek) = .TBDphHigh.Text Then
                            itemZas.DPHNakup = "high"
                            itemZas.DPHProdej = "high"
                        End If
                    End If

                    If .NUDCenaZaMjProdej.Value > 0 Then
                        co = CInt(.NUDCenaZaMjProdej.Value - 1)
                        ' An empty cell leaves the price Nothing, so the total-price columns below
                        ' are tried.
                        If p2dData(co, radek) <> "" Then itemZas.CenaZaMjProdej = p2dData(co, radek)
                    End If


                    ' Fallback chain: each total column is tried only while no sale price exists,
                    ' in the order none, low, third, high, so the first mapped column with a
                    ' non-zero value sets both the price and the sale VAT rate.
                    If IsNothing(itemZas.CenaZaMjProdej) Then

                        If .NUDCelkem0DPHProdej.Value > 0 Then
                            DejCenuADph(CInt(.NUDCelkem0DPHProdej.Value - 1), radek, 1, itemZas, "none", False, p2dData)
                        End If

                    End If

                    If IsNothing(itemZas.CenaZaMjProdej) Then

                        If .NUDCelkem1SnizProdej.Value > 0 Then
                            DejCenuADph(CInt(.NUDCelkem1SnizProdej.Value - 1), radek, 1, itemZas, "low", False, p2dData)
                        End If

                    End If
                    If IsNothing(itemZas.CenaZaMjProdej) Then

                        If .NUDCelkem2SnizProdej.Value > 0 Then
                            DejCenuADph(CInt(.NUDCelkem2SnizProdej.Value - 1), radek, 1, itemZas, "third", False, p2dData)
                        End If

                    End If

                    If IsNothing(itemZas.CenaZaMjProdej) Then

                        If .NUDCelkemPlneDPHProdej.Value > 0 Then
                            DejCenuADph(CInt(.NUDCelkemPlneDPHProdej.Value - 1), radek, 1, itemZas, "high", False, p2dData)
                        End If
                    End If
                    If .CBSklad.Text <> "" Then
                        itemZas.Sklad = .CBSklad.Text
                    End If
                    poleZas.Add(itemZas)
                Next
            Next

            Dim adresa As String = ""
            ' A text that matches no address sends no supplier, as in AktualizujKarty.
            If .CBAdr.Text <> "" AndAlso .CBAdr.FindString(.CBAdr.Text) >= 0 Then
                adresa = .p2dAdresa(0, .CBAdr.FindString(.CBAdr.Text))
            End If

            Dim FirmaFunkce As New CisFirmyFunkce
            ' dejFirmu returns a semicolon-separated string. A non-empty first field replaces the
            ' IČ from Hlavni and a non-empty second field replaces the database, so empty fields
            ' keep the form's values.
            Dim DataFirmy As String = FirmaFunkce.dejFirmu(.CBFirma.Text)

            Dim icZak As String = .IcZak
            Dim database As String = .Database
            If Not DataFirmy.Equals("") Then
                Dim dataFirm() As String = DataFirmy.Split(";")
                If dataFirm.Length > 0 Then
                    If Not dataFirm(0).Equals("") Then icZak = dataFirm(0)
                End If
                If dataFirm.Length > 1 Then
                    If Not dataFirm(1).Equals("") Then database = dataFirm(1)
                End If
            End If


            ' Deduplication runs on the whole collected list right before the call that starts
            ' creation; its outcome arrives through EndZalozKarty.
            poleZas = DeleteDupl(poleZas)
            ZalKarty.ZalozKarty(.PathPohoda, icZak, database, .NameUziv, .PassUziv, .CBSklad.Text, poleZas, adresa, .TBCenSkp.Text)
        End With
    End Sub

    ''' <summary>
    ''' Runs when ZalKarty reports the end of creation with an error text, empty when there is none.
    ''' </summary>
    Private Sub EndZalozKarty(chyba As String) Handles ZalKarty.EndZalozKarty
        If automat Then
            fileWork.WriteToLog(System.IO.Directory.GetCurrentDirectory() & "\" & Application.ProductName & ".log", "Ukončeno zakládání karet.")
        End If
        Dim kontrNast As New KontrNastaveni
        Dim chyba2 As String = chyba
        ' Forced to True here, so Aktualizuj always receives True whatever ZalozKarty was called
        ' with.
        bDejZas = True
        With Hlavni
            ' Both the KontrNastavData check with argument 1 and an empty chyba are required; And
            ' evaluates KontrNastavData even when chyba is already set.
            If kontrNast.KontrNastavData(chyba2, 1) And chyba = "" Then

                ' At least one of the Kod, EAN or name columns must be mapped. BAktualizovat
                ' checks this before the cards are created too.
                If .NUDKodZas.Value > 0 Or .NUDEANZas.Value > 0 Or .NUDNazZas.Value > 0 Then
                    ' On success Hlavni is left disabled and control continues in AktualizujKarty
                    ' with the same automat flag.
                    Dim aktualizuj As New AktualizujKarty
                    aktualizuj.Aktualizuj(automat, bDejZas)
                Else
                    MessageBox.Show("Pro zakládání karet, musí být vybrán alespoň jeden sloupec definující - ""Kód"",""EAN"" nebo ""Název""", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Hlavni.Enabled = True
                    Hlavni.Activate()
                End If
            Else
                ' Shows the message from the settings check, or the creation error when the check
                ' left chyba2 empty.
                If chyba2 = "" And chyba <> "" Then
                    chyba2 = chyba
                End If
                MessageBox.Show(chyba2, "Chyba nastavení", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Hlavni.Enabled = True
                Hlavni.Activate()
            End If
        End With

    End Sub

End Class
