''' <summary>
''' Moves settings between files and the main form Hlavni. NactiNast loads nastav.txt and the ini
''' data through PJK.ZpracNast into Hlavni's arrays, then copies fields out by position with
''' fWork.Get_value. In multi-licence mode it also shows the company controls and fills them through
''' ObsluhaFirmy. LoadNastOstatni and SaveNastOstatni round-trip the import controls through a
''' single positional line in nastav.csv, so both must keep the same field order.
''' </summary>
Public Class ObsluhaNastaveni
    Private fWork As New PJK.FileWork

    Public Sub NactiNast()
        Try
            With Hlavni
                Dim zpraM As New PJK.ZpracNast
                .PoleNast = zpraM.LoadNast("nastav.txt")
                .PoleIni = zpraM.LoadIni(False)

                ' Positions 0 to 6 of nastav.txt hold the path, connection names and two flags,
                ' and each index is fixed by file layout.
                .PathPohoda = fWork.Get_value(.PoleNast, 0)
                .ServerName = fWork.Get_value(.PoleNast, 1)
                .Database = fWork.Get_value(.PoleNast, 2)
                .NameAdmin = fWork.Get_value(.PoleNast, 3)
                .NameUziv = fWork.Get_value(.PoleNast, 4)
                .NotMicrosoftPass = fWork.Get_value(.PoleNast, 5, False)
                .BezZalohy = fWork.Get_value(.PoleNast, 6, False)

                ' From the ini data only positions 0 to 6 and 10 are read here.
                .IcZak = fWork.Get_value(.PoleIni, 0)
                .PassAdmin = fWork.Get_value(.PoleIni, 1)
                .PassUziv = fWork.Get_value(.PoleIni, 2)

                .EditSabl = fWork.Get_value(.PoleIni, 3, False)
                .DatPlatnosti = fWork.Get_value(.PoleIni, 4)
                .PlatNeomezovat = fWork.Get_value(.PoleIni, 5, False)
                .SkrytSQL = fWork.Get_value(.PoleIni, 6, True)
                ' The template group can only be edited when EditSabl is set.
                .GBSablona.Enabled = .EditSabl
                .MultiLicence = fWork.Get_value(.PoleIni, 10, False)
                ' The company label, button and combo box are shown only in multi-licence mode,
                ' and only then is the company list loaded.
                .LFirma.Visible = .MultiLicence
                .BFirmy.Visible = .MultiLicence
                .CBFirma.Visible = .MultiLicence
                If .MultiLicence Then
                    Dim firmy As New ObsluhaFirmy
                    firmy.nactiFirmy()
                End If
            End With
        Catch ex As Exception
            MessageBox.Show("Nepodařilo se načíst nastavení." & vbCrLf & "Zkuste smazat soubor nastav.txt, nastav.ini a nastav.csv a zkuste to znovu.", "Chyba", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub LoadNastOstatni()
        Dim fileRead As String = "nastav.csv"
        ' If nastav.csv is missing or its first line is empty, the controls keep their current
        ' values, and only that first line is read.
        If IO.File.Exists(fileRead) Then
            Using reader As New System.IO.StreamReader(fileRead)
                Dim radekCsv As String = reader.ReadLine()
                If radekCsv <> "" Then
                    Dim cast As Object
                    cast = radekCsv.Split(";").Select(AddressOf fWork.CtiPole).ToArray
                    ' Each field is applied only if the line reaches that index, so a six-field
                    ' line sets indices 0 to 5 and leaves NUDOdRow onward untouched.
                    Dim celkRadek As Integer = radekCsv.Split(";").Count
                    With Hlavni
                        If celkRadek > 0 Then .TBVybSou.Text = fWork.Get_value(cast, 0)
                        If celkRadek > 1 Then .LVybSou.Text = fWork.Get_value(cast, 1)
                        If celkRadek > 2 Then .RBXls.Checked = fWork.Get_value(cast, 2, True)
                        If celkRadek > 3 Then .RBXlsAlter.Checked = fWork.Get_value(cast, 3, False)
                        If celkRadek > 4 Then .RBCsv.Checked = fWork.Get_value(cast, 4, False)
                        If celkRadek > 5 Then .TBList.Text = fWork.Get_value(cast, 5)
                        If celkRadek > 6 Then .NUDOdRow.Value = fWork.Get_value(cast, 6, 1)
                        ' The separator is stored as a character code, and Chr turns it back into
                        ' the character shown in TBOddel.
                        If celkRadek > 7 Then .TBOddel.Text = Chr(fWork.Get_value(cast, 7, ";"))
                        If celkRadek > 8 Then .CBKodovani.Text = fWork.Get_value(cast, 8)
                        If celkRadek > 9 Then .CBSablona.Text = fWork.Get_value(cast, 9)
                        If celkRadek > 10 Then .NUDPorList.Value = fWork.Get_value(cast, 10, 1)
                        If celkRadek > 11 Then .RBXml.Checked = fWork.Get_value(cast, 11, False)
                    End With
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Overwrites nastav.csv with one line whose field order must match the indices read in
    ''' LoadNastOstatni. Booleans are written as True or False, texts through ZapisPole, and an
    ''' empty separator as ";", the default that Hlavni_Load gives it.
    ''' </summary>
    Public Sub SaveNastOstatni()
        Using writer As New System.IO.StreamWriter("nastav.csv")
            Dim radset As String = ""
            With Hlavni
                ' Asc uses only the first character, so a multi-character separator is saved as
                ' its first character alone.
                radset = fWork.ZapisPole(.TBVybSou.Text) & ";" & fWork.ZapisPole(.LVybSou.Text) & ";" & .RBXls.Checked & ";" & .RBXlsAlter.Checked & ";" & .RBCsv.Checked & ";" & fWork.ZapisPole(.TBList.Text) & ";" & .NUDOdRow.Value & ";" & Asc(.TBOddel.Text & ";") & ";" & fWork.ZapisPole(.CBKodovani.Text) & ";" & fWork.ZapisPole(.CBSablona.Text) & ";" & .NUDPorList.Value & ";" & .RBXml.Checked
            End With
            writer.WriteLine(radset)
            writer.Flush()
        End Using
    End Sub

End Class
