''' <summary>
''' Moves a template's settings between the controls on Hlavni and a single ';'-separated text line.
''' DejRetezSablona reads the controls into such a line, RozdelRetezSablona parses one back by field
''' index, and ClearSabl sets the defaults that the parser also uses for fields a line lacks. The
''' three methods share one field order and one set of defaults, so a new setting has to be added to
''' all three in matching positions. NaplnCBSabl fills the template list shown in CBSablona from an
''' array of names. The class keeps no state of its own beyond two PJK helper objects; every value
''' lives in the Hlavni controls.
''' </summary>
Public Class ObsluhaSablona
    ''' <summary>
    ''' Helper used only by RozdelRetezSablona, which passes fields 2–17 through DejNum before
    ''' assigning them to NumericUpDown values.
    ''' </summary>
    Dim sablNast As New PJK.SablNast
    ''' <summary>
    ''' Helper used both ways: ZapisPole when building a line and CtiPole on each piece after
    ''' splitting, so text fields pass through the pair symmetrically.
    ''' </summary>
    Dim fWork As New PJK.FileWork
    ''' <summary>
    ''' Builds one settings line of 57 fields: index 0 is typ, 1 is the template name, and 2–56 are
    ''' the form values. Their order must match the indexes RozdelRetezSablona reads. Text values go
    ''' through ZapisPole, so a ';' inside them stays in its field. Numbers and True/False are
    ''' written as strings in the current culture, so reading them back assumes the same culture.
    ''' </summary>
    Function DejRetezSablona(typ As String) As String
        With Hlavni
            ' Field positions follow the order of this concatenation. With typ "X", the line
            ' starts with "X;" and the encoded template name, then NUDKodZas at index 2, NUDEANZas
            ' at 3, and so on to NUDVP3Col at 56. There is no trailing ';', so Split gives exactly
            ' 57 pieces. Inserting a value anywhere but the end shifts every later index and
            ' breaks the reading of lines already saved.
            Return typ & ";" & fWork.ZapisPole(.CBSablona.Text) & ";" & .NUDKodZas.Value & ";" & .NUDEANZas.Value & ";" & .NUDNazZas.Value & ";" &
                .NUDMJ.Value & ";" & .NUDProdCena.Value & ";" & .NUDCutRow.Value & ";" & .NUDOdRow.Value & ";" & fWork.ZapisPole(.CBSklad.Text) & ";" & fWork.ZapisPole(.CBAdr.Text) & ";" & .NUDNakCena.Value & ";" &
                .ChBSDphProd.Checked & ";" & .ChBSDphNak.Checked & ";" & .NUDUprObjNazev.Value & ";" & .NUDUprNazev.Value & ";" & .NUDUprEan.Value & ";" &
                .NUDObjNaz.Value & ";" & fWork.ZapisPole(.CBFirma.Text) & ";" & .ChBZalozKarty.Checked & ";" & fWork.ZapisPole(.TBCenSkp.Text) & ";" & .NUDDph.Value & ";" & fWork.ZapisPole(.TBDph0.Text) & ";" &
                fWork.ZapisPole(.TBDph1.Text) & ";" & fWork.ZapisPole(.TBDph2.Text) & ";" & fWork.ZapisPole(.TBDphHigh.Text) & ";" & .NUDCelkem2SnizProdej.Value & ";" & .NUDCenaZaMjProdej.Value & ";" &
                .NUDCelkem0DPHProdej.Value & ";" & .NUDCelkem1SnizProdej.Value & ";" & .NUDCelkemPlneDPHProdej.Value & ";" & fWork.ZapisPole(.TBVybSouSabl.Text) & ";" &
                .NUDMJ2.Value & ";" & .NUDMJ2Koeficient.Value & ";" & .NUDVyrobce.Value & ";" & .NUDLimitMin.Value & ";" & .NUDHmotnost.Value & ";" &
                .NUDObjem.Value & ";" & .NUDStrPopis.Value & ";" & .NUDObr.Value & ";" & fWork.ZapisPole(.TBObrPath.Text) & ";" & fWork.ZapisPole(.TBElementRepeat.Text) & ";" &
                fWork.ZapisPole(.TBElementRepeatName.Text) & ";" & .NUDNote.Value & ";" & .NUDText.Value & ";" & .NUDShortName.Value & ";" &
                .NUDPodrobnyPopis.Value & ";" & .NUDSouvisOdkaz.Value & ";" & fWork.ZapisPole(.TBVP1.Text) & ";" & .NUDVP1Length.Value & ";" & .NUDVP1Col.Value & ";" &
                fWork.ZapisPole(.TBVP2.Text) & ";" & .NUDVP2Length.Value & ";" & .NUDVP2Col.Value & ";" & fWork.ZapisPole(.TBVP3.Text) & ";" & .NUDVP3Length.Value & ";" & .NUDVP3Col.Value

        End With
    End Function
    ''' <summary>
    ''' Restores the form from a line made by DejRetezSablona. Fields 0 and 1 (typ and template
    ''' name) are not read here. A shorter line restores what it has and gives defaults to the rest.
    ''' For example, a 10-field line gives i = 10, so fields up to CBSklad (index 9) are restored
    ''' and CBAdr onward get defaults.
    ''' </summary>
    Sub RozdelRetezSablona(txt As String)
        With Hlavni
            ' An empty line resets every value but keeps the template name.
            If txt <> "" Then
                ' Declared without a type, so pole is Object and the later pole.length and pole(n)
                ' calls are late-bound.
                Dim pole
                ' Splitting on ';' before CtiPole decodes each piece depends on ZapisPole having
                ' kept separators inside text fields from splitting them apart.
                pole = Split(txt, ";").Select(AddressOf fWork.CtiPole).ToArray
                ' i is the field count, so pole(n) exists exactly when i > n. A non-empty line
                ' always yields at least one piece, so i is at least 1 here.
                Dim i As Integer = pole.length
                ' Each "i > n" check guards pole(n), so a line saved before later fields existed
                ' does not index past the array.
                If i > 2 Then
                    ' Values assigned to a NumericUpDown must lie within its Minimum..Maximum, or
                    ' the assignment throws.
                    .NUDKodZas.Value = sablNast.DejNum(pole(2))
                Else
                    ' Each Else branch writes the same value ClearSabl writes for that control. A
                    ' short line and a full reset therefore leave the missing settings alike.
                    .NUDKodZas.Value = 0
                End If
                If i > 3 Then
                    .NUDEANZas.Value = sablNast.DejNum(pole(3))
                Else
                    .NUDEANZas.Value = 0
                End If
                If i > 4 Then
                    .NUDNazZas.Value = sablNast.DejNum(pole(4))
                Else
                    .NUDNazZas.Value = 0
                End If
                If i > 5 Then
                    .NUDMJ.Value = sablNast.DejNum(pole(5))
                Else
                    .NUDMJ.Value = 0
                End If
                If i > 6 Then
                    .NUDProdCena.Value = sablNast.DejNum(pole(6))
                Else
                    .NUDProdCena.Value = 0
                End If
                If i > 7 Then
                    .NUDCutRow.Value = sablNast.DejNum(pole(7))
                Else
                    .NUDCutRow.Value = 0
                End If
                If i > 8 Then
                    .NUDOdRow.Value = sablNast.DejNum(pole(8))
                Else
                    ' Default 1, the same as in ClearSabl; keep the two in step.
                    .NUDOdRow.Value = 1
                End If
                If i > 9 Then
                    ' Text fields are assigned as CtiPole returned them, with no conversion or
                    ' range check.
                    .CBSklad.Text = pole(9)
                Else
                    .CBSklad.Text = ""
                End If
                If i > 10 Then
                    .CBAdr.Text = pole(10)
                Else
                    .CBAdr.Text = ""
                End If
                If i > 11 Then
                    ' Fields 2–17 go through sablNast.DejNum, fields 21 and 26–39 through CDec,
                    ' and fields 43–56 through Double.TryParse. How a bad number is handled
                    ' therefore depends on its index.
                    .NUDNakCena.Value = sablNast.DejNum(pole(11))
                Else
                    .NUDNakCena.Value = 0
                End If
                If i > 12 Then
                    ' The string "True" or "False" is converted implicitly to Boolean.
                    .ChBSDphProd.Checked = pole(12)
                Else
                    .ChBSDphProd.Checked = False
                End If
                If i > 13 Then
                    ' Unlike field 19, this field has no empty-string check. It must hold text
                    ' that converts to Boolean, such as the "True" or "False" that DejRetezSablona
                    ' writes.
                    .ChBSDphNak.Checked = pole(13)
                Else
                    .ChBSDphNak.Checked = False
                End If
                If i > 14 Then
                    .NUDUprObjNazev.Value = sablNast.DejNum(pole(14))
                Else
                    .NUDUprObjNazev.Value = 0
                End If
                If i > 15 Then
                    .NUDUprNazev.Value = sablNast.DejNum(pole(15))
                Else
                    .NUDUprNazev.Value = 0
                End If
                If i > 16 Then
                    .NUDUprEan.Value = sablNast.DejNum(pole(16))
                Else
                    .NUDUprEan.Value = 0
                End If
                If i > 17 Then
                    .NUDObjNaz.Value = sablNast.DejNum(pole(17))
                Else
                    .NUDObjNaz.Value = 0
                End If
                If i > 18 Then
                    .CBFirma.Text = pole(18)
                Else
                    .CBFirma.Text = ""
                End If
                ' An empty field gives False.
                If i > 19 Then
                    If pole(19) <> "" Then
                        ' Same implicit Boolean conversion as fields 12 and 13, reached only when
                        ' the field is non-empty.
                        .ChBZalozKarty.Checked = pole(19)
                    Else
                        .ChBZalozKarty.Checked = False
                    End If
                Else
                    .ChBZalozKarty.Checked = False
                End If
                If i > 20 Then
                    ' The VAT-related text boxes at fields 20 and 22–25 are restored before their
                    ' Enabled state is decided at the end of this method.
                    .TBCenSkp.Text = pole(20)
                Else
                    .TBCenSkp.Text = ""
                End If
                If i > 21 Then
                    ' CDec throws on an empty or non-numeric field. Fields 21 and 26–39 must hold
                    ' numbers.
                    .NUDDph.Value = CDec(pole(21))
                Else
                    .NUDDph.Value = 0
                End If
                If i > 22 Then
                    .TBDph0.Text = pole(22)
                Else
                    .TBDph0.Text = ""
                End If
                If i > 23 Then
                    .TBDph1.Text = pole(23)
                Else
                    .TBDph1.Text = ""
                End If
                If i > 24 Then
                    .TBDph2.Text = pole(24)
                Else
                    .TBDph2.Text = ""
                End If
                If i > 25 Then
                    .TBDphHigh.Text = pole(25)
                Else
                    .TBDphHigh.Text = ""
                End If
                If i > 26 Then
                    ' The decimal from CDec must still fit the control's Minimum..Maximum, like
                    ' the DejNum values above.
                    .NUDCelkem2SnizProdej.Value = CDec(pole(26))
                Else
                    .NUDCelkem2SnizProdej.Value = 0
                End If
                If i > 27 Then
                    .NUDCenaZaMjProdej.Value = CDec(pole(27))
                Else
                    .NUDCenaZaMjProdej.Value = 0
                End If
                If i > 28 Then
                    .NUDCelkem0DPHProdej.Value = CDec(pole(28))
                Else
                    .NUDCelkem0DPHProdej.Value = 0
                End If
                If i > 29 Then
                    .NUDCelkem1SnizProdej.Value = CDec(pole(29))
                Else
                    .NUDCelkem1SnizProdej.Value = 0
                End If
                If i > 30 Then
                    .NUDCelkemPlneDPHProdej.Value = CDec(pole(30))
                Else
                    .NUDCelkemPlneDPHProdej.Value = 0
                End If
                If i > 31 Then
                    .TBVybSouSabl.Text = pole(31)
                Else
                    .TBVybSouSabl.Text = ""
                End If
                If i > 32 Then
                    .NUDMJ2.Value = CDec(pole(32))
                Else
                    .NUDMJ2.Value = 0
                End If
                If i > 33 Then
                    .NUDMJ2Koeficient.Value = CDec(pole(33))
                Else
                    .NUDMJ2Koeficient.Value = 0
                End If
                If i > 34 Then
                    .NUDVyrobce.Value = CDec(pole(34))
                Else
                    .NUDVyrobce.Value = 0
                End If
                If i > 35 Then
                    .NUDLimitMin.Value = CDec(pole(35))
                Else
                    .NUDLimitMin.Value = 0
                End If
                If i > 36 Then
                    .NUDHmotnost.Value = CDec(pole(36))
                Else
                    .NUDHmotnost.Value = 0
                End If
                If i > 37 Then
                    .NUDObjem.Value = CDec(pole(37))
                Else
                    .NUDObjem.Value = 0
                End If
                If i > 38 Then
                    .NUDStrPopis.Value = CDec(pole(38))
                Else
                    .NUDStrPopis.Value = 0
                End If
                If i > 39 Then
                    .NUDObr.Value = CDec(pole(39))
                Else
                    .NUDObr.Value = 0
                End If
                If i > 40 Then
                    ' Fields 40–42 are plain text and accept any content, including an empty
                    ' string.
                    .TBObrPath.Text = pole(40)
                Else
                    .TBObrPath.Text = ""
                End If
                If i > 41 Then
                    .TBElementRepeat.Text = pole(41)
                Else
                    .TBElementRepeat.Text = ""
                End If
                If i > 42 Then
                    .TBElementRepeatName.Text = pole(42)
                Else
                    .TBElementRepeatName.Text = ""
                End If
                If i > 43 Then
                    ' The property is passed ByRef, so TryParse's result is written back to Value.
                    ' An unparseable field gives 0.
                    Double.TryParse(pole(43), .NUDNote.Value)
                Else
                    .NUDNote.Value = 0
                End If
                If i > 44 Then
                    ' Same write-back as for NUDNote. The parsed Double is converted to Decimal on
                    ' its way back into Value, so the NumericUpDown range rule still applies to
                    ' it.
                    Double.TryParse(pole(44), .NUDText.Value)
                Else
                    .NUDText.Value = 0
                End If
                If i > 45 Then
                    Double.TryParse(pole(45), .NUDShortName.Value)
                Else
                    .NUDShortName.Value = 0
                End If
                If i > 46 Then
                    Double.TryParse(pole(46), .NUDPodrobnyPopis.Value)
                Else
                    .NUDPodrobnyPopis.Value = 0
                End If
                If i > 47 Then
                    Double.TryParse(pole(47), .NUDSouvisOdkaz.Value)
                Else
                    .NUDSouvisOdkaz.Value = 0
                End If
                If i > 48 Then
                    ' Fields 48–56 form three triples of text, length and column: 48–50 for VP1,
                    ' 51–53 for VP2 and 54–56 for VP3. Each triple must stay in this order in both
                    ' writer and reader.
                    .TBVP1.Text = pole(48)
                Else
                    .TBVP1.Text = ""
                End If
                If i > 49 Then
                    Double.TryParse(pole(49), .NUDVP1Length.Value)
                Else
                    .NUDVP1Length.Value = 0
                End If
                If i > 50 Then
                    Double.TryParse(pole(50), .NUDVP1Col.Value)
                Else
                    .NUDVP1Col.Value = 0
                End If
                If i > 51 Then
                    .TBVP2.Text = pole(51)
                Else
                    .TBVP2.Text = ""
                End If
                If i > 52 Then
                    Double.TryParse(pole(52), .NUDVP2Length.Value)
                Else
                    .NUDVP2Length.Value = 0
                End If
                If i > 53 Then
                    Double.TryParse(pole(53), .NUDVP2Col.Value)
                Else
                    .NUDVP2Col.Value = 0
                End If
                If i > 54 Then
                    .TBVP3.Text = pole(54)
                Else
                    .TBVP3.Text = ""
                End If
                If i > 55 Then
                    Double.TryParse(pole(55), .NUDVP3Length.Value)
                Else
                    .NUDVP3Length.Value = 0
                End If
                If i > 56 Then
                    ' Only a full 57-field line passes this last check (i = 57 > 56). Any shorter
                    ' line falls back to 0 here.
                    Double.TryParse(pole(56), .NUDVP3Col.Value)
                Else
                    .NUDVP3Col.Value = 0
                End If

                ' This runs after NUDDph is restored, so the rate boxes follow the loaded value. A
                ' value below 1 disables them, the same state ClearSabl leaves.
                If .NUDDph.Value < 1 Then
                    ' Disabling only blocks editing; the text restored into these boxes from
                    ' fields 22–25 stays in place.
                    .TBDph0.Enabled = False
                    .TBDph1.Enabled = False
                    .TBDph2.Enabled = False
                    .TBDphHigh.Enabled = False
                Else
                    ' Re-enabling is needed because a previous load or ClearSabl may have left the
                    ' boxes disabled.
                    .TBDph0.Enabled = True
                    .TBDph1.Enabled = True
                    .TBDph2.Enabled = True
                    .TBDphHigh.Enabled = True
                End If
            Else
                ' Passing False leaves CBSablona untouched. This path also ends with the rate
                ' boxes disabled, the same result the non-empty path gives for NUDDph below 1.
                ClearSabl(False)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Resets every setting to the same defaults RozdelRetezSablona uses for missing fields. Only
    ''' cela = True also clears the template name.
    ''' </summary>
    Sub ClearSabl(cela As Boolean)
        With Hlavni
            ' Only the template name depends on cela; every other control is reset in both cases.
            If cela = True Then
                .CBSablona.Text = ""
            End If
            .NUDKodZas.Value = 0
            .NUDEANZas.Value = 0
            .NUDNazZas.Value = 0
            .NUDMJ.Value = 0
            .NUDProdCena.Value = 0
            .NUDCutRow.Value = 0
            ' NUDOdRow is the one numeric setting whose default is 1 rather than 0. The fallback
            ' in RozdelRetezSablona uses the same value.
            .NUDOdRow.Value = 1
            .CBSklad.Text = ""
            .CBAdr.Text = ""
            .NUDNakCena.Value = 0
            .ChBSDphProd.Checked = False
            .ChBSDphNak.Checked = False
            .NUDUprObjNazev.Value = 0
            .NUDUprNazev.Value = 0
            .NUDUprEan.Value = 0
            .NUDObjNaz.Value = 0
            .CBFirma.Text = ""
            .ChBZalozKarty.Checked = False
            .TBCenSkp.Text = ""
            ' NUDDph is set to 0 before the boxes are disabled, so the two agree with the rule
            ' RozdelRetezSablona applies after a load.
            .NUDDph.Value = 0
            ' Disabled together with NUDDph = 0, matching the rule at the end of
            ' RozdelRetezSablona.
            .TBDph0.Enabled = False
            .TBDph1.Enabled = False
            .TBDph2.Enabled = False
            .TBDphHigh.Enabled = False
            ' Clearing the text after disabling is fine because Enabled does not affect assigning
            ' Text in code.
            .TBDph0.Text = ""
            .TBDph1.Text = ""
            .TBDph2.Text = ""
            .TBDphHigh.Text = ""
            ' These defaults mirror the Else branches for fields 26–30. A change here needs the
            ' same change there.
            .NUDCelkem2SnizProdej.Value = 0
            .NUDCenaZaMjProdej.Value = 0
            .NUDCelkem0DPHProdej.Value = 0
            .NUDCelkem1SnizProdej.Value = 0
            .NUDCelkemPlneDPHProdej.Value = 0
            .TBVybSouSabl.Text = ""
            .NUDMJ2.Value = 0
            .NUDMJ2Koeficient.Value = 0
            .NUDVyrobce.Value = 0
            .NUDLimitMin.Value = 0
            .NUDHmotnost.Value = 0
            .NUDObjem.Value = 0
            .NUDStrPopis.Value = 0
            .NUDObr.Value = 0
            .TBObrPath.Text = ""
            .TBElementRepeat.Text = ""
            .TBElementRepeatName.Text = ""
            ' Fields 43–47 default to 0, the same value a failed Double.TryParse leaves in
            ' RozdelRetezSablona.
            .NUDNote.Value = 0
            .NUDText.Value = 0
            .NUDShortName.Value = 0
            .NUDPodrobnyPopis.Value = 0
            .NUDSouvisOdkaz.Value = 0
            .TBVP1.Text = ""
            .NUDVP1Length.Value = 0
            .NUDVP1Col.Value = 0
            .TBVP2.Text = ""
            .NUDVP2Length.Value = 0
            .NUDVP2Col.Value = 0
            .TBVP3.Text = ""
            .NUDVP3Length.Value = 0
            .NUDVP3Col.Value = 0

        End With
    End Sub
    ''' <summary>
    ''' Appends names to the template list; existing items are not removed first. Entries that are
    ''' Nothing are skipped. An empty array adds nothing.
    ''' </summary>
    Sub NaplnCBSabl(pole)
        ' pole is untyped and read through late binding. It must be an array or other indexable
        ' object with a length member, since a missing object fails on this call before any check.
        If pole.length > 0 Then
            For i = 0 To pole.length - 1
                ' When entries are strings, VB treats Nothing as an empty string in this
                ' comparison, so empty names are skipped as well as Nothing entries.
                If pole(i) <> Nothing Then
                    ' Items.Add only appends. Calling this twice with the same names lists them
                    ' twice unless the caller clears the items first.
                    Hlavni.CBSablona.Items.Add(pole(i))
                End If
            Next
        End If
    End Sub
End Class
