''' <summary>
''' Checks the settings held on the Hlavni form before data is transferred, stopping at the first
''' unmet condition and handing its message back through the ByRef hlaska while returning False.
''' Checks run in a fixed order: Pohoda path, database and user first, then the SQL server block,
''' then checks that depend on odkud. When odkud is 1, template column numbers and the row cut are
''' also checked against the grid already loaded in GVData. Any odkud other than 2 also requires an
''' import file and format details. With odkud 2 only the connection settings are checked.
''' </summary>
Public Class KontrNastaveni
    Public Function KontrNastavData(ByRef hlaska As String, odkud As Integer) As Boolean
        'tato funkce se používá před převodem dat a obsahuje kontroly podmínek pro aktualizaci karet!
        With Hlavni
            'kontolovat se budou pouze proměnné, které jsou důležité pro funkčnost aplikace!
            If .PathPohoda = "" Then
                hlaska = "Není zadána cesta do adresáře SW Pohoda!"
                Return False
            End If
            If .Database = "" Then
                hlaska = "Není zadáno jméno databáze v SW Pohoda!"
                Return False
            End If
            If .NameUziv = "" Then
                hlaska = "Není zadáno jméno uživatele pro přihlášení do SW Pohoda!"
                Return False
            End If

            ' The whole SQL block is skipped when SkrytSQL is set, so server name and credentials
            ' are then never required.
            If Not .SkrytSQL Then
                If .ServerName = "" Then
                    hlaska = "Není zadáno jméno SQL serveru!"
                    Return False
                Else
                    ' An explicit login name and password are required only when NotMicrosoftPass
                    ' is set; otherwise a filled server name is enough.
                    If .NotMicrosoftPass Then
                        If .NameAdmin = "" Then
                            hlaska = "Není nastaveno jmého pro přihlášení do databáze!"
                            Return False
                        End If
                        If .PassAdmin = "" Then
                            hlaska = "Není nastaveno heslo pro přihlášení do databáze!"
                            Return False
                        End If
                    End If
                End If
            End If
            ' This block is valid only after a file has been loaded into GVData, because the
            ' counts come from the grid.
            If odkud = 1 Then
                'kontrola na počet sloupců a spárování položek nastavené šablony
                Dim pocSl As Integer = .GVData.Columns.Count
                'vzhledem k tomu, že je šablona nastavována před načtením lze při její aplikaci na soubor provést kontrolu!
                If .NUDKodZas.Value > pocSl Or
                .NUDEANZas.Value > pocSl Or
                .NUDNazZas.Value > pocSl Or
                .NUDMJ.Value > pocSl Or
                .NUDProdCena.Value > pocSl Or
                .NUDNakCena.Value > pocSl Or
                .NUDUprObjNazev.Value > pocSl Or
                .NUDUprNazev.Value > pocSl Or
                .NUDUprEan.Value > pocSl Or
                .NUDObjNaz.Value > pocSl Or
                .NUDDph.Value > pocSl Or
                .NUDCelkem2SnizProdej.Value > pocSl Or
                .NUDCenaZaMjProdej.Value > pocSl Or
                .NUDCelkem0DPHProdej.Value > pocSl Or
                .NUDCelkem1SnizProdej.Value > pocSl Or
                .NUDCelkemPlneDPHProdej.Value > pocSl Or
                .NUDMJ2.Value > pocSl Or
                .NUDMJ2Koeficient.Value > pocSl Or
                .NUDVyrobce.Value > pocSl Or
                .NUDLimitMin.Value > pocSl Or
                .NUDHmotnost.Value > pocSl Or
                .NUDObjem.Value > pocSl Or
                .NUDStrPopis.Value > pocSl Or
                .NUDNote.Value > pocSl Or
                .NUDObr.Value > pocSl Then
                    hlaska = "U některé položky v šabloně je nastaven sloupec nad rozsah počtu sloupců načteného souboru!"
                    Return False
                End If
                Dim pocRad As Integer = .GVData.Rows.Count
                ' The cut must leave at least one row. With 5 loaded rows, a cut of 4 passes and 5
                ' fails, and with an empty grid even 0 fails.
                If .NUDCutRow.Value >= pocRad Then
                    hlaska = "Je nastaven větší nebo stejný ořez, jako je počet načtených řádků!"
                    Return False
                End If


            End If

            If odkud <> 2 Then
                ' Either of the two file boxes being filled is enough.
                If .TBVybSou.Text = "" And .TBVybSouSabl.Text = "" Then
                    hlaska = "Musí být vybraný soubor pro import!"
                    Return False
                End If
                ' A value of 0 is treated as not entered.
                If .NUDOdRow.Value = 0 Then
                    hlaska = "Pořadí sloupce Obj. kód musí být zadáno!"
                    Return False
                End If
                If .RBXls.Checked And .TBList.Text = "" Then
                    hlaska = "Jméno listu při importu s MS Office musí být zadáno!"
                    Return False
                End If
                If .RBCsv.Checked And .TBOddel.Text = "" Then
                    hlaska = "Není vyplněn oddělovač pro *.csv soubor!"
                    Return False
                End If

            End If
        End With

        ' Reached only when every applicable check passed, and hlaska is then left unchanged.
        Return True
    End Function
End Class
