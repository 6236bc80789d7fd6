Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports ExcelDataReader
Imports Microsoft.VisualBasic.FileIO

Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Načte soubor mimo vlákno formuláře a předá ho událostí DejData jako pole (sloupec, řádek)
    ''' s hlavičkami v řádku 0; pocRow a pocCol jsou poslední indexy.
    ''' </summary>
    Public Class LoadFile
        ''' <summary>
        ''' p2d is indexed (column, row) with headers in row 0; table and head are passed as Nothing
        ''' in every raise below.
        ''' </summary>
        Public Event DejData(p2d As Object, pocRow As Integer, pocCol As Integer, ok As Boolean, table As DataTable, head As List(Of String))
        Private WithEvents BGW As New BackgroundWorker
        ''' <summary>
        ''' Kept only for the error message shown when loading fails.
        ''' </summary>
        Private ReadOnly nazevSouboru As String

        Public Sub New(nazevSouboru As String, grid As DataGridView)
            Me.nazevSouboru = nazevSouboru
        End Sub

        ''' <summary>
        ''' Režim 1 Excel podle jména listu, 2 Excel podle pořadí listu, 3 CSV, 4 XML. odRadku je
        ''' řádek (od 1) s hlavičkami, řádky nad ním se vynechají.
        ''' </summary>
        Public Sub NactiFile(rezim As Integer, cesta As String, list As String, odRadku As Integer, oddelovac As String, kodovani As String, poradiListu As Integer,
                             Optional text As String = "", Optional opakElement As String = "", Optional opakElementNazev As String = "")
            ' DoWork reads the arguments by position: 0 mode, 1 path, 2 sheet name, 3 header row,
            ' 4 delimiter, 5 encoding, 6 sheet order, 7 and 8 the XML element names.
            BGW.RunWorkerAsync({rezim, cesta, list, odRadku, oddelovac, kodovani, poradiListu, opakElement, opakElementNazev})
        End Sub

        Private Function NactiExcel(cesta As String, list As String, poradiListu As Integer) As List(Of String())
            Using stream As FileStream = File.OpenRead(cesta), reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Dim poradi As Integer = 1
                ' poradiListu above 0 selects the sheet by 1-based order, e.g. 3 needs two
                ' NextResult calls; otherwise by exact name.
                Do Until If(poradiListu > 0, poradi = poradiListu, reader.Name = list)
                    ' NextResult returns False after the last sheet, so an unknown sheet ends in
                    ' this exception.
                    If Not reader.NextResult() Then Throw New Exception("List " & If(poradiListu > 0, poradiListu.ToString, list) & " nebyl v souboru nalezen.")
                    poradi += 1
                Loop
                Dim radky As New List(Of String())
                While reader.Read()
                    ' Each cell becomes text; empty cells become "" through Convert.ToString.
                    radky.Add(Enumerable.Range(0, reader.FieldCount).Select(Function(i) Convert.ToString(reader.GetValue(i))).ToArray)
                End While
                Return radky
            End Using
        End Function

        Private Function NactiCsv(cesta As String, oddelovac As String, kodovani As String) As List(Of String())
            Dim radky As New List(Of String())
            ' The encoding is looked up by name, e.g. "utf-8"; quoted fields may contain the
            ' delimiter.
            Using parser As New TextFieldParser(cesta, Encoding.GetEncoding(kodovani)) With {.Delimiters = {oddelovac}, .HasFieldsEnclosedInQuotes = True}
                While Not parser.EndOfData
                    radky.Add(parser.ReadFields())
                End While
            End Using
            Return radky
        End Function

        ''' <summary>
        ''' Řádek na element opakElement, sloupce jsou jeho podřízené elementy. Každý výskyt
        ''' elementu opakElementNazev v řádku je sloupec s hlavičkou z textu jeho prvního a hodnotou
        ''' z textu jeho posledního podřízeného elementu.
        ''' </summary>
        Private Function NactiXml(cesta As String, opakElement As String, opakElementNazev As String) As List(Of String())
            Dim hlavicky As New List(Of String)
            Dim hodnoty As New List(Of Dictionary(Of String, String))
            ' Elements are matched by local name at any depth, so namespaces are ignored.
            For Each prvek In XDocument.Load(cesta).Descendants().Where(Function(x) x.Name.LocalName = opakElement)
                Dim radek As New Dictionary(Of String, String)
                For Each sloupec In prvek.Elements()
                    Dim hlavicka As String = sloupec.Name.LocalName
                    Dim hodnota As String = sloupec.Value
                    ' Example: <param><n>Color</n><v>Red</v></param> with opakElementNazev "param"
                    ' gives column "Color" with value "Red".
                    If hlavicka = opakElementNazev AndAlso sloupec.HasElements Then
                        hlavicka = sloupec.Elements().First.Value
                        hodnota = sloupec.Elements().Last.Value
                    End If
                    ' Headers keep first-seen order across all rows; a header repeated within one
                    ' element keeps its last value.
                    If Not hlavicky.Contains(hlavicka) Then hlavicky.Add(hlavicka)
                    radek(hlavicka) = hodnota
                Next
                hodnoty.Add(radek)
            Next
            Dim radky As New List(Of String()) From {hlavicky.ToArray}
            ' A row lacking a header's value gets "" there, so every row has the header row's
            ' length.
            radky.AddRange(hodnoty.Select(Function(r) hlavicky.Select(Function(h) If(r.ContainsKey(h), r(h), "")).ToArray))
            Return radky
        End Function

        Private Sub BGW_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGW.DoWork
            Dim a() As Object = e.Argument
            Dim radky As List(Of String())
            Select Case a(0)
                Case 1, 2
                    ' Mode 1 passes 0 so the sheet is chosen by name; mode 2 chooses it by order.
                    radky = NactiExcel(a(1), a(2), If(a(0) = 2, a(6), 0))
                Case 3
                    radky = NactiCsv(a(1), a(4), a(5))
                Case Else
                    ' Any mode other than 1, 2 and 3 is read as XML.
                    radky = NactiXml(a(1), a(7), a(8))
            End Select
            ' Skips odRadku - 1 rows so the header row becomes row 0, e.g. odRadku 3 skips two
            ' rows; a value of 1 or less skips nothing. XML already starts with its header row.
            If a(0) <> 4 Then radky = radky.Skip(a(3) - 1).ToList
            ' At least a header row and one data row are required.
            If radky.Count < 2 Then Throw New Exception("Soubor neobsahuje žádná data.")

            ' The widest row sets the column count; shorter rows are padded with "" below.
            Dim pocCol As Integer = radky.Max(Function(r) r.Length) - 1
            Dim p2d(pocCol, radky.Count - 1) As String
            For r = 0 To radky.Count - 1
                For c = 0 To pocCol
                    p2d(c, r) = If(c < radky(r).Length, radky(r)(c), "")
                Next
            Next
            e.Result = p2d
        End Sub

        Private Sub BGW_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BGW.RunWorkerCompleted
            If e.Error IsNot Nothing Then
                MessageBox.Show("Soubor " & nazevSouboru & " nelze načíst: " & e.Error.Message, "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
                RaiseEvent DejData(Nothing, 0, 0, False, Nothing, Nothing)
            Else
                Dim p2d As String(,) = e.Result
                ' pocRow is the last row index counting the header, pocCol the last column index;
                ' e.g. a header plus 5 rows in 4 columns give 5 and 3.
                RaiseEvent DejData(p2d, p2d.GetLength(1) - 1, p2d.GetLength(0) - 1, True, Nothing, Nothing)
            End If
        End Sub
    End Class
End Namespace
