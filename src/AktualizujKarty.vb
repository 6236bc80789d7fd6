' Turns the rows of the main form's data grid into an XML update package for stock cards, writes
' it under an xml folder in the working directory, and hands it to kontrXml for import. Aktualizuj
' starts the chain: it can first load existing stock cards through DejZas. Aktualizace then packs
' the grid and the form settings into one parameter array. If a picture column is set, DzObr
' downloads the pictures and deletes duplicate ones before BGW1 runs; otherwise BGW1 runs at once.
' The main form stays disabled from Aktualizuj until the chain fails or BGW1_RunWorkerCompleted
' re-enables it.
Imports ZALNOVIA
Imports System.ComponentModel
Imports System.IO
Imports System.Xml

Public Class AktualizujKarty
    ''' <summary>
    ''' Runs BGW1_DoWork off the UI thread with the parameter array built in Aktualizace. It reports
    ''' progress only once, just before the import call, and its Boolean result drives the final
    ''' message in BGW1_RunWorkerCompleted.
    ''' </summary>
    WithEvents BGW1 As New BackgroundWorker()
    ReadOnly Progress As New Progress()
    ReadOnly kontrXml As New KontrolaXml
    ReadOnly cisla As New Cisla()
    ReadOnly fileWork As New FileWork()
    Private rowPohoda As Konstanty.RowPohoda
    ReadOnly sWork As New StringWork()
    ''' <summary>
    ''' Picture rows from DzObr.GetPoleObr, kept between Aktualizace and EndDownloadObr because the
    ''' download finishes in an event handler.
    ''' </summary>
    Dim listObr As List(Of DejZasObr.RowObrZas)
    ''' <summary>
    ''' Copied in Aktualizace and passed on to DzObr.DeleteObr. It is forced to True when stock
    ''' cards were loaded first through DejZas.
    ''' </summary>
    Private bDejZas As Boolean = False
    ''' <summary>
    ''' Store name read from the main form in Aktualizace and later passed to DzObr.DeleteObr.
    ''' </summary>
    Private sklad As String = String.Empty
    ''' <summary>
    ''' Loads existing stock cards asynchronously and raises EndDejZas, whose handler continues with
    ''' Aktualizace.
    ''' </summary>
    Dim WithEvents DejZas As DejZas = New DejZas
    ''' <summary>
    ''' Downloads pictures and deletes duplicate ones, raising EndDownloadObr and then EndDeleteObr.
    ''' Together these handlers form the picture branch before BGW1 starts.
    ''' </summary>
    Dim WithEvents DzObr As DejZasObr = New DejZasObr
    ''' <summary>
    ''' Set by Aktualizuj for the whole run. When True, each stage writes a line to the
    ''' application's log file, the success message is suppressed and the main form is closed at the
    ''' end.
    ''' </summary>
    Private automat As Boolean = False

    ''' <summary>
    ''' One user-defined parameter from the main form: its name, the maximum text length, and a
    ''' 1-based grid column that BGW1_DoWork turns into an index with Column - 1.
    ''' </summary>
    Private Class RowVP
        Private _Name As String
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
            End Set
        End Property
        Private _Length As Integer
        Public Property Length As Integer
            Get
                Return _Length
            End Get
            Set(value As Integer)
                _Length = value
            End Set
        End Property
        Private _Column As Integer
        Public Property Column As Integer
            Get
                Return _Column
            End Get
            Set(value As Integer)
                _Column = value
            End Set
        End Property
    End Class


    'funkce vraci název souboru obrázku bez adresáře
    Private Function GetPicture(fullPath As String) As String
        ' Keeps only the file name of a picture reference. Whatever the Try block throws leaves
        ' pic empty, so the caller then writes no picture.
        Dim pic As String = String.Empty
        Try
            Dim file As String
            ' A forward slash takes priority, so URL-style paths split on it and file paths on the
            ' backslash. With neither separator present, LastIndexOf gives -1 and the +1 keeps the
            ' whole string.
            If fullPath.Contains(Path.AltDirectorySeparatorChar) Then
                file = fullPath.Substring(fullPath.LastIndexOf(Path.AltDirectorySeparatorChar) + 1)
            Else
                file = fullPath.Substring(fullPath.LastIndexOf(Path.DirectorySeparatorChar) + 1)
            End If
            ' Drops everything from the last question mark on, so "img/a.jpg?v=2" becomes
            ' "a.jpg?v=2" and then "a.jpg".
            If file.Contains("?") Then
                Dim posQuest As Integer = file.LastIndexOf("?")
                Dim del As Integer = file.Length - posQuest
                file = file.Substring(0, file.Length - del)
            End If
            pic = file
        Catch ex As Exception

        End Try
        Return pic
    End Function

    ''' <summary>
    ''' Builds a 2 x (pocRow + 1) array: row 0 holds the card code and row 1 the order name of the
    ''' stock card whose ObjNazev equals the grid value in column objNaz. Every row is compared with
    ''' every card, and a later match overwrites an earlier one. Rows with no match stay Nothing,
    ''' and BGW1_DoWork skips them.
    ''' </summary>
    Private Function DejObjNaz(p2d As Object, objNaz As Integer, zasoby As List(Of DataZasoby), pocRow As Integer) As Object

        Dim p2d2(1, pocRow) As String

        'nejdříve je potřeba připravit objekt názvu
        For i = 0 To pocRow
            For d = 0 To zasoby.Count - 1
                If Not zasoby(d).ObjNazev = "" Then
                    ' Cards with an empty ObjNazev are excluded just above, so an empty grid cell
                    ' never matches a card that has no order name.
                    If zasoby(d).ObjNazev = p2d(objNaz, i) Then
                        p2d2(0, i) = zasoby(d).Kod
                        p2d2(1, i) = zasoby(d).ObjNazev
                    End If
                End If
            Next
        Next


        Return p2d2
    End Function

    ''' <summary>
    ''' Reorders a date string by the positions of the letters r, d and m in format, compared
    ''' case-insensitively. The result comes out as year-MM-DD, with month and day zero-padded.
    ''' </summary>
    Private Function DejDatum(datum As String, format As String) As String
        If Not format = "" Then
            Dim rPos1 As Integer = format.ToLower.IndexOf("r")
            Dim rPos2 As Integer = format.ToLower.LastIndexOf("r")
            Dim dPos1 As Integer = format.ToLower.IndexOf("d")
            Dim dPos2 As Integer = format.ToLower.LastIndexOf("d")
            Dim mPos1 As Integer = format.ToLower.IndexOf("m")
            Dim mPos2 As Integer = format.ToLower.LastIndexOf("m")
            ' With format "ddmmrrrr", the day is taken from characters 0–1, the month from 2–3 and
            ' the year from 4–7, then joined as day.month.year. Each letter's span runs from its
            ' first to its last occurrence, so the letters of one part must be contiguous.
            datum = datum.Substring(dPos1, dPos2 - dPos1 + 1) & "." & datum.Substring(mPos1, mPos2 - mPos1 + 1) & "." & datum.Substring(rPos1, rPos2 - rPos1 + 1)
        End If

        ' CDate parses the rebuilt string with the current culture. An empty format skips the
        ' reordering, and the input must then already parse as a date.
        Dim d As DateTime = CDate(datum)
        Return d.Year.ToString & "-" & d.Month.ToString("D2") & "-" & d.Day.ToString("D2")
    End Function

    ''' <summary>
    ''' Strips a price down to digits, minus signs, commas and dots, then turns commas into dots.
    ''' For example, "1 234,50 Kč" becomes "1234,50" and then "1234.50". num is late-bound, so it
    ''' must be a String at run time.
    ''' </summary>
    Private Function DejCislo(num) As String
        Dim cislo As String = ""

        ' IsNumeric on one character accepts digits only, so spaces, letters and currency marks
        ' are dropped here.
        For i = 0 To num.length - 1
            If IsNumeric(num.substring(i, 1)) Or
                num.substring(i, 1) = "-" Or
                num.substring(i, 1) = "," Or
                num.substring(i, 1) = "." Then
                cislo &= num.substring(i, 1)
            End If
        Next


        cislo = Replace(cislo, " ", "")
        cislo = Replace(cislo, ",", ".")
        Return cislo
    End Function

    ''' <summary>
    ''' Adds a parameter only when it has a name and a column above 0. A column of 0 on the form
    ''' means the parameter is not used.
    ''' </summary>
    Private Sub AddRowVP(list As List(Of RowVP), vpName As String, vpLength As Integer, vpCol As Integer)
        If (Not vpName.Equals(String.Empty) And vpCol > 0) Then
            Dim row As New RowVP()
            row.Name = vpName
            row.Length = vpLength
            row.Column = vpCol
            list.Add(row)
        End If
    End Sub

    ''' <summary>
    ''' Collects up to three parameters from the three name/length/column control sets on the main
    ''' form, keeping only those that pass AddRowVP's check.
    ''' </summary>
    Private Function GetListVP() As List(Of RowVP)
        Dim list As New List(Of RowVP)
        With Hlavni
            AddRowVP(list, .TBVP1.Text, Convert.ToInt32(.NUDVP1Length.Value), Convert.ToInt32(.NUDVP1Col.Value))
            AddRowVP(list, .TBVP2.Text, Convert.ToInt32(.NUDVP2Length.Value), Convert.ToInt32(.NUDVP2Col.Value))
            AddRowVP(list, .TBVP3.Text, Convert.ToInt32(.NUDVP3Length.Value), Convert.ToInt32(.NUDVP3Col.Value))
        End With
        Return list
    End Function

    ''' <summary>
    ''' Reads the parameter array by fixed index, matching the slots filled in Aktualizace. Column
    ''' indices of -1 mean the field is not mapped. It writes one dataPackItem per exported grid
    ''' row, closes the file, and only then calls the import. Any exception is caught and turned
    ''' into a False result with an error box.
    ''' </summary>
    Private Sub BGW1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGW1.DoWork
        Try
            ' Slot 7 is the XML file name without extension ("zasoby" from Aktualizace). The same
            ' name is passed to kontrXml after writing.
            Dim xmlName As String = e.Argument(7)
            Dim xmlSettings As XmlWriterSettings
            xmlSettings = New XmlWriterSettings() With {
                .Indent = True
            }
            Dim chyba As String = ""
            Dim imp As Boolean = False
            Dim p2d As Object = e.Argument(0)
            Dim path As String = e.Argument(1)
            Dim ico As String = e.Argument(2)
            Dim dbCode As String = e.Argument(3)
            Dim user As String = e.Argument(4)
            Dim pass As String = e.Argument(5)
            Dim maxRow As Integer = e.Argument(6)
            Dim numberKodZas As Integer = e.Argument(8)
            Dim numberEANZas As Integer = e.Argument(9)
            Dim numberNazZas As Integer = e.Argument(10)
            Dim numberNazev As Integer = e.Argument(11)
            Dim numberMJ As Integer = e.Argument(12)
            Dim numberUprObjNazev As Integer = e.Argument(13)
            Dim numberProdCena As Integer = e.Argument(14)
            Dim numberNakCena As Integer = e.Argument(15)
            Dim ChBSDphProd As Boolean = e.Argument(16)
            Dim ChBSDphNak As Boolean = e.Argument(17)
            Dim numEANDod As Integer = e.Argument(18)
            Dim cutRow As Integer = e.Argument(20)
            ' Slot 24 is the address count from Aktualizace, or -1 when no address was found. Only
            ' a positive count adds a supplier element.
            Dim dodavatel As Boolean = e.Argument(24) > 0
            Dim idDodavatel As String = e.Argument(25)
            Dim numberStore As String = e.Argument(31)
            Dim numObjNaz As Integer = e.Argument(32)
            Dim zasoby As New List(Of DataZasoby)
            If Not IsNothing(e.Argument(33)) Then
                zasoby = e.Argument(33)
            End If
            ' The company lookup returns a semicolon-separated string. A non-empty first part
            ' replaces the ico, and a non-empty second part replaces the database code, so either
            ' can be overridden on its own.
            Dim firma As String = New CisFirmyFunkce().dejFirmu(e.Argument(34))
            If Not firma.Equals("") Then
                Dim datas As String() = firma.Split(";")
                If datas.Length > 0 Then
                    If Not datas(0).Equals("") Then ico = datas(0)
                End If
                If datas.Length > 1 Then
                    If Not datas(1).Equals("") Then dbCode = datas(1)
                End If
            End If
            Dim numberVyrobce As Integer = e.Argument(35) 'výrobce
            Dim numberStrPopis As Integer = e.Argument(36) 'stručný popis
            Dim numberObr As Integer = e.Argument(37) 'obrázky
            Dim numberLimitMin As Integer = e.Argument(38) 'limitní množství
            Dim numberHmotnost As Integer = e.Argument(39) 'hmotnost
            Dim numberObjem As Integer = e.Argument(40) 'objem
            Dim numberMJ2 As Integer = e.Argument(41) 'měrná jednotka
            Dim numberMJ2Koeficient As Integer = e.Argument(42) 'multiplicitní koeficient
            Dim obrPath As String = e.Argument(43) 'cesta k obrázkům
            Dim numNote As Integer = e.Argument(44) 'poznámka
            Dim numNazFirma As Integer = e.Argument(45) 'text
            Dim numNazZkr As Integer = e.Argument(46) 'zkrácený název
            Dim numPodrobnyPopis As Integer = e.Argument(47) 'podrobný popis
            Dim numSouvisOdkaz As Integer = e.Argument(48) 'související odkaz
            Dim listVP As List(Of RowVP) = e.Argument(49)

            ' The default array is used only when no name-object column is set. In that case it is
            ' never read, because every access is guarded by numObjNaz > -1.
            Dim p2dObjNaz(1, maxRow) As String
            ' Passes the already cut row count, so the lookup array has exactly as many rows as
            ' the loop below visits.
            If numObjNaz > -1 Then p2dObjNaz = DejObjNaz(p2d, numObjNaz, zasoby, maxRow - cutRow)

            ' The file goes to an xml folder under the current working directory. The Using block
            ' closes it before kontrXml reads it below.
            Using writer = XmlWriter.Create(Directory.GetCurrentDirectory() & "\xml\" & xmlName & ".xml", xmlSettings)
                writer.WriteStartDocument()
                writer.WriteStartElement("dat", "dataPack", "http://www.stormware.cz/schema/version_2/data.xsd")
                writer.WriteAttributeString("xmlns", "typ", Nothing, "http://www.stormware.cz/schema/version_2/type.xsd")
                writer.WriteAttributeString("xmlns", "stk", Nothing, "http://www.stormware.cz/schema/version_2/stock.xsd")
                writer.WriteAttributeString("xmlns", "ftr", Nothing, "http://www.stormware.cz/schema/version_2/filter.xsd")
                writer.WriteAttributeString("xmlns", "dat", Nothing, "http://www.stormware.cz/schema/version_2/data.xsd")
                writer.WriteAttributeString("note", "Aktualizace skladových karet draraLio")
                writer.WriteAttributeString("version", "2.0")
                writer.WriteAttributeString("application", "Aktualizace skladových karet")
                writer.WriteAttributeString("ico", ico)
                writer.WriteAttributeString("id", "zas001")

                ' cutRow drops trailing grid rows. For example, 10 rows give maxRow 9, and with
                ' cutRow 2 only rows 0–7 are exported.
                If cutRow > 0 Then
                    maxRow = maxRow - cutRow
                End If
                For r = 0 To maxRow
                    Dim uloz As Boolean = True
                    If numObjNaz > -1 Then
                        ' Rows whose name object found no stock card keep Nothing in p2dObjNaz.
                        ' VB compares Nothing equal to "", so those rows are left out of the
                        ' package entirely.
                        If p2dObjNaz(0, r) <> "" Then
                            uloz = True
                        Else
                            uloz = False
                        End If
                    End If
                    If uloz Then
                        imp = True
                        ' The item id is "ZAS" plus the grid row index, so skipped rows leave gaps
                        ' in the numbering.
                        writer.WriteStartElement("dat", "dataPackItem", Nothing)
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteAttributeString("id", "ZAS" & r.ToString)
                        writer.WriteStartElement("stk", "stock", Nothing)
                        writer.WriteAttributeString("version", "2.0")
                        writer.WriteStartElement("stk", "actionType", Nothing)
                        writer.WriteStartElement("stk", "update", Nothing)
                        ' The filter selects the stock card to update. Every mapped, non-empty key
                        ' below is added, so a code, an EAN and a name can all appear together in
                        ' one filter.
                        writer.WriteStartElement("ftr", "filter", Nothing)

                        ' The store filter is added whenever a store name was chosen on the main
                        ' form, independent of the other keys.
                        If numberStore <> "" Then
                            writer.WriteStartElement("ftr", "store", Nothing)
                            writer.WriteStartElement("typ", "ids", Nothing)
                            writer.WriteValue(numberStore)
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        ' When cards were looked up by name object, the found card code is always
                        ' written as a code filter, because rows without a match were already
                        ' skipped.
                        If numObjNaz > -1 Then
                            writer.WriteStartElement("ftr", "code", Nothing)
                            writer.WriteValue(p2dObjNaz(0, r))
                            writer.WriteEndElement()
                        End If

                        If numberKodZas > -1 Then
                            If Not p2d(numberKodZas, r) = "" Then
                                writer.WriteStartElement("ftr", "code", Nothing)
                                writer.WriteValue(p2d(numberKodZas, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberEANZas > -1 Then
                            If Not p2d(numberEANZas, r) = "" Then
                                writer.WriteStartElement("ftr", "EAN", Nothing)
                                writer.WriteValue(p2d(numberEANZas, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberNazZas > -1 Then
                            If Not p2d(numberNazZas, r) = "" Then
                                writer.WriteStartElement("ftr", "name", Nothing)
                                writer.WriteValue(p2d(numberNazZas, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        writer.WriteEndElement() 'filter
                        writer.WriteEndElement() 'update
                        writer.WriteEndElement() 'actionType

                        ' Each field below is written only when its column is mapped and the cell
                        ' is non-empty. An empty cell therefore leaves that field of the card
                        ' untouched, rather than clearing it.
                        writer.WriteStartElement("stk", "stockHeader", Nothing)

                        If dodavatel Then
                            writer.WriteStartElement("stk", "supplier", Nothing)
                            writer.WriteStartElement("typ", "id", Nothing)
                            writer.WriteValue(idDodavatel)
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                        End If

                        If numberMJ > -1 Then
                            If Not p2d(numberMJ, r) = "" Then
                                writer.WriteStartElement("stk", "unit", Nothing)
                                writer.WriteValue(p2d(numberMJ, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        ' The payVAT attribute is written only when the matching checkbox is
                        ' ticked. Without it, the price element carries no VAT flag.
                        If numberProdCena > -1 Then
                            If Not p2d(numberProdCena, r) = "" Then
                                writer.WriteStartElement("stk", "sellingPrice", Nothing)
                                If ChBSDphProd Then writer.WriteAttributeString("payVAT", "true")
                                ' Price text is normalised by DejCislo, so separators and currency
                                ' text from the grid do not reach the XML.
                                writer.WriteValue(DejCislo(p2d(numberProdCena, r)))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberNakCena > -1 Then
                            If Not p2d(numberNakCena, r) = "" Then
                                writer.WriteStartElement("stk", "purchasingPrice", Nothing)
                                If ChBSDphNak Then writer.WriteAttributeString("payVAT", "true")
                                writer.WriteValue(DejCislo(p2d(numberNakCena, r)))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberUprObjNazev > -1 Then
                            If Not p2d(numberUprObjNazev, r) = "" Then
                                writer.WriteStartElement("stk", "orderName", Nothing)
                                writer.WriteValue(p2d(numberUprObjNazev, r))
                                writer.WriteEndElement()
                            End If
                        End If


                        If numberNazev > -1 Then
                            If Not p2d(numberNazev, r) = "" Then
                                writer.WriteStartElement("stk", "name", Nothing)
                                ' Names and the name complement are passed to GetSubstring with 0
                                ' and 90, and the short name below with 0 and 24.
                                writer.WriteValue(sWork.GetSubstring(p2d(numberNazev, r), 0, 90))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numNazFirma > -1 Then
                            If Not p2d(numNazFirma, r) = "" Then
                                writer.WriteStartElement("stk", "nameComplement", Nothing)
                                writer.WriteValue(sWork.GetSubstring(p2d(numNazFirma, r), 0, 90))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numNazZkr > -1 Then
                            If Not p2d(numNazZkr, r) = "" Then
                                writer.WriteStartElement("stk", "shortName", Nothing)
                                writer.WriteValue(sWork.GetSubstring(p2d(numNazZkr, r), 0, 24))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numEANDod > -1 Then
                            If Not p2d(numEANDod, r) = "" Then
                                writer.WriteStartElement("stk", "EAN", Nothing)
                                writer.WriteValue(p2d(numEANDod, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberVyrobce > -1 Then
                            If Not p2d(numberVyrobce, r) = "" Then
                                writer.WriteStartElement("stk", "producer", Nothing)
                                writer.WriteValue(p2d(numberVyrobce, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberStrPopis > -1 Then
                            If Not p2d(numberStrPopis, r) = "" Then
                                writer.WriteStartElement("stk", "description", Nothing)
                                writer.WriteValue(p2d(numberStrPopis, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numPodrobnyPopis > -1 Then
                            If Not p2d(numPodrobnyPopis, r) = "" Then
                                writer.WriteStartElement("stk", "description2", Nothing)
                                writer.WriteValue(p2d(numPodrobnyPopis, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numSouvisOdkaz > -1 Then
                            If Not p2d(numSouvisOdkaz, r) = "" Then
                                writer.WriteStartElement("stk", "relatedLinks", Nothing)
                                writer.WriteStartElement("stk", "relatedLink", Nothing)
                                writer.WriteStartElement("stk", "addressURL", Nothing)
                                writer.WriteValue(p2d(numSouvisOdkaz, r))
                                writer.WriteEndElement()
                                writer.WriteEndElement()
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberObr > -1 Then
                            If Not p2d(numberObr, r) = "" Then
                                ' Only the file name goes into the XML, never the directory or a
                                ' query string. A reference that reduces to an empty string writes
                                ' no pictures element.
                                Dim obr As String = GetPicture(p2d(numberObr, r))
                                If Not obr.Equals("") Then
                                    writer.WriteStartElement("stk", "pictures", Nothing)
                                    writer.WriteStartElement("stk", "picture", Nothing)
                                    writer.WriteAttributeString("default", "false")
                                    writer.WriteStartElement("stk", "filepath", Nothing)
                                    writer.WriteValue(obr)

                                    writer.WriteEndElement()
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()
                                End If
                            End If
                        End If

                        If numberLimitMin > -1 Then
                            If Not p2d(numberLimitMin, r) = "" Then
                                writer.WriteStartElement("stk", "limitMin", Nothing)
                                ' Limit, mass, volume and coefficient go through
                                ' cisla.DejCisloPohoda, unlike prices, which use DejCislo.
                                writer.WriteValue(cisla.DejCisloPohoda(p2d(numberLimitMin, r)))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberHmotnost > -1 Then
                            If Not p2d(numberHmotnost, r) = "" Then
                                writer.WriteStartElement("stk", "mass", Nothing)
                                writer.WriteValue(cisla.DejCisloPohoda(p2d(numberHmotnost, r)))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberObjem > -1 Then
                            If Not p2d(numberObjem, r) = "" Then
                                writer.WriteStartElement("stk", "volume", Nothing)
                                writer.WriteValue(cisla.DejCisloPohoda(p2d(numberObjem, r)))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberMJ2 > -1 Then
                            If Not p2d(numberMJ2, r) = "" Then
                                writer.WriteStartElement("stk", "unit2", Nothing)
                                writer.WriteValue(p2d(numberMJ2, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        If numberMJ2Koeficient > -1 Then
                            If Not p2d(numberMJ2Koeficient, r) = "" Then
                                writer.WriteStartElement("stk", "coefficient2", Nothing)
                                writer.WriteValue(cisla.DejCisloPohoda(p2d(numberMJ2Koeficient, r)))
                                writer.WriteEndElement()
                            End If
                        End If


                        If numNote > -1 Then
                            If Not p2d(numNote, r) = "" Then
                                writer.WriteStartElement("stk", "note", Nothing)
                                writer.WriteValue(p2d(numNote, r))
                                writer.WriteEndElement()
                            End If
                        End If

                        ' Each configured parameter is written for every exported row, even when
                        ' its cell is empty. The value comes from the 1-based RowVP.Column,
                        ' limited to RowVP.Length.
                        If listVP.Count > 0 Then
                            writer.WriteStartElement("stk", "parameters", Nothing)
                            For Each row As RowVP In listVP
                                writer.WriteStartElement("typ", "parameter", Nothing)
                                writer.WriteStartElement("typ", "name", Nothing)
                                writer.WriteValue(row.Name)
                                writer.WriteEndElement()
                                writer.WriteStartElement("typ", "textValue", Nothing)
                                ' p2d is indexed (column, row), so row.Column - 1 turns the form's
                                ' 1-based column into an index.
                                writer.WriteValue(sWork.GetSubstring(p2d(row.Column - 1, r), 0, row.Length))
                                writer.WriteEndElement()
                                writer.WriteEndElement()
                            Next
                            writer.WriteEndElement()
                        End If

                        writer.WriteEndElement() 'stockHeader
                        writer.WriteEndElement() 'stock
                        writer.WriteEndElement() 'dataPackItem
                    End If
                Next
                writer.WriteEndDocument()
                writer.Flush()
            End Using

            ' imp is True only if at least one row passed the name-object check. Otherwise no
            ' import is attempted, and the fixed message becomes the error text.
            If imp Then
                kontrXml.DejIni(xmlName, dbCode)
                ' This is the only progress report. It switches the progress label to the
                ' import-phase text before the blocking import call.
                BGW1.ReportProgress(0)
                chyba = kontrXml.VolejPohodu(xmlName, path, user, pass, False)
            Else
                chyba = "Dle zadaných dat nenalezena žádná položka k aktualizaci."
            End If
            ' An empty string from the import means success. Any other text is shown to the user
            ' and makes the result False.
            If Not chyba = "" Then 'vznikla chyba hromadná akce neprobehla
                MessageBox.Show("Import neproběhl: " & vbCrLf & chyba, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Result = False

            Else
                e.Result = True
            End If

        Catch ex As Exception
            e.Result = False
            MessageBox.Show("Nahlášena chyba: " & ex.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called once from BGW1_DoWork when the XML is written and the import starts. It only changes
    ''' the label on the progress form.
    ''' </summary>
    Private Sub BGW1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGW1.ProgressChanged
        Progress.LProgress.Text = "Probíhá zpracování dat odeslaných k aktualizaci v SW Pohoda."
    End Sub

    ''' <summary>
    ''' Closes the progress form, shows the outcome and re-enables the main form. e.Result is always
    ''' set by BGW1_DoWork, because that method catches its own exceptions.
    ''' </summary>
    Private Sub BGW1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BGW1.RunWorkerCompleted
        With Progress
            .Close()
        End With
        With Hlavni
            .Activate()
        End With
        ' In automatic mode the end of the run is logged and the success box is suppressed, but a
        ' failure box is still shown.
        If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Ukončena aktualizace dat.")
        ' e.Result is an Object holding the Boolean set in BGW1_DoWork.
        If e.Result Then
            If Not automat Then MessageBox.Show("Odeslání dokladů dokončeno.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Odeslání dokladů neproběhlo správně", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Hlavni.Enabled = True
        Hlavni.Activate()
        ' In automatic mode the main form is closed once the run has finished.
        If automat Then Hlavni.Close()
    End Sub

    ''' <summary>
    ''' Continues after stock cards are loaded. An error is shown, but the update still proceeds
    ''' with whatever list was returned.
    ''' </summary>
    Private Sub DejZas_EndDejZas(zasoby As List(Of DataZasoby), chyba As String) Handles DejZas.EndDejZas
        If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Ukončeno načtení zásob ze sw Pohoda.")
        If Not chyba = "" Then
            MessageBox.Show(chyba, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Progress.Hide()
        ' bDejZas is passed as True here whatever the caller of Aktualizuj requested, because the
        ' cards were just loaded.
        Aktualizace(zasoby, True)
    End Sub

    ''' <summary>
    ''' Entry point for a manual or automatic run. The main form is disabled at once and stays
    ''' disabled until a later stage re-enables it.
    ''' </summary>
    Public Sub Aktualizuj(automat As Boolean, bDejZas As Boolean)
        Me.automat = automat
        Hlavni.Enabled = False
        ' A name-object column (NUD value above 0) needs the existing stock cards for lookup, so
        ' they are loaded first and the work continues in DejZas_EndDejZas.
        If Hlavni.NUDObjNaz.Value > 0 Then
            If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Zahájeno načtení zásob ze sw Pohoda.")
            Progress.ShowIn(ProgressBarStyle.Marquee, "Načtení zásob", "Načtení zásob ze software Pohoda")
            DejZas.DejZasoby(Hlavni.PathPohoda, Hlavni.IcZak, Hlavni.Database, Hlavni.NameUziv, Hlavni.PassUziv, Hlavni.CBSklad.Text)
        Else
            ' Without a name-object column no stock list is needed. BGW1_DoWork then uses an empty
            ' list, since slot 33 is Nothing.
            Aktualizace(Nothing, bDejZas)
        End If
    End Sub

    ''' <summary>
    ''' Last step of the picture branch. On success it starts BGW1 with the parameter array that
    ''' DzObr carried through; on failure it only re-enables the main form.
    ''' </summary>
    Private Sub EndDeleteObr(param As Object, ok As Boolean) Handles DzObr.EndDeleteObr
        If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Ukončeno mazání duplicitních obrázků z karet v sw Pohoda.")
        If ok Then
            If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Zahájeno odesílání dat k aktualizaci.")
            Progress.ShowIn(ProgressBarStyle.Marquee, "Odeslání dat", "Odeslání dat k aktualizaci.")
            BGW1.WorkerReportsProgress = True
            ' WorkerReportsProgress must be True before ReportProgress is called in BGW1_DoWork,
            ' or that call throws.
            BGW1.RunWorkerAsync(param)
        Else
            Hlavni.Enabled = True
            Hlavni.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Runs after the picture download. On success it moves on to deleting duplicate pictures,
    ''' using the fields saved by Aktualizace.
    ''' </summary>
    Private Sub EndDownloadObr(param As Object, ok As Boolean) Handles DzObr.EndDownloadObr
        If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Ukončeno stahování obrázků.")
        If ok Then
            ' listObr was filled in Aktualizace just before the download started.
            If Not IsNothing(listObr) Then
                If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Zahájeno mazání duplicitních obrázků z karet v sw Pohoda.")
                DzObr.DeleteObr(listObr, bDejZas, param, rowPohoda, sklad)
            End If
        Else
            Hlavni.Enabled = True
            Hlavni.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Copies the grid into a string array, reads every mapping control from the main form into a
    ''' 58-slot parameter array, and then either starts the picture branch or runs BGW1 directly. It
    ''' must run on the UI thread because it reads form controls.
    ''' </summary>
    Private Sub Aktualizace(zasoby As List(Of DataZasoby), bDejZas As Boolean)
        Dim hl As Hlavni = Hlavni
        Me.bDejZas = bDejZas
        sklad = hl.CBSklad.Text

        ' The grid is used late-bound through Object, so Columns, rows and item are resolved at
        ' run time.
        Dim gv As Object = Hlavni.GVData

        ' The array is indexed (column, row), the same order used throughout BGW1_DoWork.
        Dim p2d(gv.Columns.Count - 1, gv.rows.Count - 1) As String

        'vytvoření pole obsahu PohodaXML
        For r = 0 To gv.rows.Count - 1
            For c = 0 To gv.Columns.Count - 1
                ' DBNull cells become empty strings, so the field checks in BGW1_DoWork treat them
                ' as missing. Other values are converted to String on assignment.
                If Not IsDBNull(gv.item(c, r).value) Then p2d(c, r) = gv.item(c, r).value Else p2d(c, r) = ""
            Next
        Next

        'kontrola adresy
        Dim findAdr = -1, pocAdr As Integer
        ' FindString returns the index of the first item that starts with the typed text, or -1.
        ' An empty text is never searched and keeps -1.
        If Not hl.CBAdr.Text.Equals(String.Empty) Then findAdr = hl.CBAdr.FindString(hl.CBAdr.Text)
        pocAdr = hl.CBAdr.Items.Count
        ' pocAdr carries the item count when an address was found and -1 otherwise. For example,
        ' with three items and the text matching the second one, findAdr is 1 and pocAdr is 3, so
        ' a supplier is written.
        If findAdr < 0 Then pocAdr = -1

        'aktualizuju karty
        Dim param(57) As Object
        ' Slots not assigned here (19, 21–23, 50–57) stay Nothing, and BGW1_DoWork does not read
        ' them.
        param(0) = p2d
        param(1) = hl.PathPohoda
        param(2) = hl.IcZak
        param(3) = hl.Database
        param(4) = hl.NameUziv
        param(5) = hl.PassUziv
        ' The last row index, not the row count. BGW1_DoWork subtracts the cut rows from it.
        param(6) = hl.GVData.Rows.Count - 1
        param(7) = "zasoby"
        ' The form's column numbers are 1-based, with 0 meaning unused. Subtracting 1 gives a
        ' 0-based index, or -1 for unused: a value of 3 reads grid column 2.
        param(8) = hl.NUDKodZas.Value - 1
        param(9) = hl.NUDEANZas.Value - 1
        param(10) = hl.NUDNazZas.Value - 1
        param(11) = hl.NUDUprNazev.Value - 1
        param(12) = hl.NUDMJ.Value - 1
        param(13) = hl.NUDUprObjNazev.Value - 1
        param(14) = hl.NUDProdCena.Value - 1
        param(15) = hl.NUDNakCena.Value - 1
        param(16) = hl.ChBSDphProd.Checked
        param(17) = hl.ChBSDphNak.Checked
        param(18) = hl.NUDUprEan.Value - 1
        ' The cut-row count is stored as is, without subtracting 1, because it is a number of
        ' rows, not a column.
        param(20) = hl.NUDCutRow.Value
        param(24) = pocAdr

        ' A count above 0 also implies findAdr is a valid index, because pocAdr is -1 whenever no
        ' item was found.
        If pocAdr > 0 Then
            ' BGW1_DoWork reads only index 25, the address's Pohoda id, which it sends as the
            ' supplier.
            param(25) = hl.p2dAdresa(0, findAdr)
            param(26) = hl.p2dAdresa(1, findAdr)
            param(27) = hl.p2dAdresa(2, findAdr)
            param(28) = hl.p2dAdresa(5, findAdr)
            param(29) = hl.p2dAdresa(4, findAdr)
            param(30) = hl.p2dAdresa(3, findAdr)
        Else
            param(25) = ""
            param(26) = ""
            param(27) = ""
            param(28) = ""
            param(29) = ""
            param(30) = ""
        End If

        'aktualizace sw
        param(31) = hl.CBSklad.Text 'sklad
        ' Slot 32 is the name-object column as a 0-based index. It uses the same control that
        ' Aktualizuj checked to decide whether to load stock cards.
        param(32) = hl.NUDObjNaz.Value - 1
        param(33) = zasoby 'zásoby z pohody
        param(34) = hl.CBFirma.Text
        param(35) = hl.NUDVyrobce.Value - 1
        param(36) = hl.NUDStrPopis.Value - 1
        param(37) = hl.NUDObr.Value - 1
        param(38) = hl.NUDLimitMin.Value - 1
        param(39) = hl.NUDHmotnost.Value - 1
        param(40) = hl.NUDObjem.Value - 1
        param(41) = hl.NUDMJ2.Value - 1
        param(42) = hl.NUDMJ2Koeficient.Value - 1
        param(43) = hl.TBObrPath.Text
        param(44) = hl.NUDNote.Value - 1
        param(45) = hl.NUDText.Value - 1
        param(46) = hl.NUDShortName.Value - 1
        param(47) = hl.NUDPodrobnyPopis.Value - 1
        param(48) = hl.NUDSouvisOdkaz.Value - 1
        ' The parameter list is read from the form here, on the UI thread, so the worker never
        ' touches the controls.
        param(49) = GetListVP()

        ' With a picture column set, the send is deferred until the download and duplicate
        ' deletion finish. rowPohoda and listObr are saved for EndDownloadObr.
        If hl.NUDObr.Value > 0 Then
            If automat Then fileWork.WriteToLog(Directory.GetCurrentDirectory() + "\" + Application.ProductName + ".log", "Zahájeno stahování obrázků.")
            rowPohoda = New Konstanty.RowPohoda(hl.PathPohoda, hl.IcZak, hl.Database, hl.NameUziv, hl.PassUziv, hl.BezZalohy, automat)
            ' GetPoleObr receives the form's 1-based column values unchanged, while DownloadObr
            ' below gets the picture column already converted to 0-based.
            listObr = DzObr.GetPoleObr(hl.GVData.DataSource, hl.NUDKodZas.Value, hl.NUDNazZas.Value, hl.NUDEANZas.Value, hl.NUDObjNaz.Value, hl.NUDObr.Value)
            DzObr.DownloadObr(param, p2d, hl.NUDCutRow.Value, hl.NUDObr.Value - 1, hl.TBObrPath.Text)
        Else
            ' Without pictures, the progress form opens and BGW1 starts immediately with the same
            ' parameter array.
            Progress.ShowIn(ProgressBarStyle.Marquee, "Odeslání dat", "Odeslání dat k aktualizaci.")
            BGW1.WorkerReportsProgress = True
            BGW1.RunWorkerAsync(param)
        End If
    End Sub
End Class
