Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Nastavení programu: hodnoty nastav.txt a dvě hesla v nastav.ini. Ostatní hodnoty
    ''' nastav.ini (licence zákazníka) se zapíší zpět tak, jak byly přečteny. Zavření hlásí
    ''' CloseForm.
    ''' </summary>
    Public Class Nastaveni
        Inherits DialogPJ

        Public ReadOnly TBPathPohoda, TBDatabase, TBNameUziv, TBServerName, TBNameAdmin As New TextBox With {.Width = 300}
        Public ReadOnly TBPassUziv, TBPassAdmin As New TextBox With {.Width = 300, .UseSystemPasswordChar = True}
        Public ReadOnly ChBNotMicrosoftPass As New CheckBox With {.Text = "Přihlášení k SQL jménem a heslem (ne přes Windows)", .AutoSize = True}
        Public ReadOnly ChBBezZalohy As New CheckBox With {.Text = "Bez zálohy", .AutoSize = True}
        Private ReadOnly BPathPohoda As New Button With {.Text = "..."}
        ''' <summary>
        ''' Each panel has two columns, a label and then a row of controls.
        ''' </summary>
        Private ReadOnly TLPPohoda, TLPSql, TLPZaloha As New TableLayoutPanel With {.ColumnCount = 2, .AutoSize = True, .Dock = DockStyle.Top}

        Public Sub New()
            Text = "Nastavení"
            FormBorderStyle = FormBorderStyle.FixedDialog
            Pridej(TLPPohoda, "Adresář SW Pohoda", TBPathPohoda, BPathPohoda)
            Pridej(TLPPohoda, "Databáze", TBDatabase)
            Pridej(TLPPohoda, "Uživatel Pohody", TBNameUziv)
            Pridej(TLPPohoda, "Heslo uživatele", TBPassUziv)
            Pridej(TLPSql, "SQL server", TBServerName)
            Pridej(TLPSql, "Správce SQL", TBNameAdmin)
            Pridej(TLPSql, "Heslo správce SQL", TBPassAdmin)
            Pridej(TLPSql, "", ChBNotMicrosoftPass)
            Pridej(TLPZaloha, "", ChBBezZalohy)
            Controls.AddRange({TLPZaloha, TLPSql, TLPPohoda})
            BOk.Text = "Uložit"
            AddHandler BPathPohoda.Click, AddressOf BPathPohoda_Click
        End Sub

        Private Sub Pridej(tabulka As TableLayoutPanel, popis As String, ParamArray prvky() As Control)
            Dim radek As New FlowLayoutPanel With {.AutoSize = True}
            radek.Controls.AddRange(prvky)
            tabulka.Controls.Add(New Label With {.Text = popis, .AutoSize = True, .Anchor = AnchorStyles.Left})
            tabulka.Controls.Add(radek)
        End Sub

        ''' <summary>
        ''' Modálně ukáže části nastavení: Pohodu, SQL server (jen bez SkrytSQL) a zálohu.
        ''' </summary>
        Public Sub ShowIn(pohoda As Boolean, sql As Boolean, zaloha As Boolean)
            Dim fWork As New PJK.FileWork
            Dim zpracNast As New PJK.ZpracNast
            Dim nast() As String = zpracNast.LoadNast("nastav.txt")
            Dim ini() As String = zpracNast.LoadIni(False)
            ' nastav.txt lines: 0 Pohoda directory, 1 SQL server, 2 database, 3 SQL admin, 4
            ' Pohoda user, 5 SQL login flag, 6 no-backup flag. nastav.ini lines: 1 admin password,
            ' 2 user password, 6 hides the SQL group.
            TBPathPohoda.Text = fWork.Get_value(nast, 0)
            TBServerName.Text = fWork.Get_value(nast, 1)
            TBDatabase.Text = fWork.Get_value(nast, 2)
            TBNameAdmin.Text = fWork.Get_value(nast, 3)
            TBNameUziv.Text = fWork.Get_value(nast, 4)
            ChBNotMicrosoftPass.Checked = fWork.Get_value(nast, 5, False)
            ChBBezZalohy.Checked = fWork.Get_value(nast, 6, False)
            TBPassAdmin.Text = fWork.Get_value(ini, 1)
            TBPassUziv.Text = fWork.Get_value(ini, 2)
            Dim zobrazSql As Boolean = sql And Not CBool(fWork.Get_value(ini, 6, True))
            TLPSql.Visible = zobrazSql
            TLPPohoda.Visible = pohoda
            ChBBezZalohy.Visible = zaloha
            ' Výška podle zobrazených částí, aby žádný řádek nezůstal pod tlačítky.
            ClientSize = New Size(500, 28 + If(pohoda, TLPPohoda.PreferredSize.Height, 0) + If(zobrazSql, TLPSql.PreferredSize.Height, 0) + TLPZaloha.PreferredSize.Height)
            ' The backup panel height is always added because only the checkbox is hidden, not the
            ' panel. ShowDialog blocks until the form closes.
            ShowDialog()
        End Sub

        Private Sub BPathPohoda_Click(sender As Object, e As EventArgs)
            ' The browser starts from the current text, and cancelling leaves the box unchanged.
            Using FBD As New FolderBrowserDialog With {.SelectedPath = TBPathPohoda.Text}
                If FBD.ShowDialog() = DialogResult.OK Then TBPathPohoda.Text = FBD.SelectedPath
            End Using
        End Sub

        Private Sub BOk_Click(sender As Object, e As EventArgs) Handles BOk.Click
            ' The checkboxes are stored as the text True or False.
            IO.File.WriteAllLines("nastav.txt", {TBPathPohoda.Text, TBServerName.Text, TBDatabase.Text, TBNameAdmin.Text, TBNameUziv.Text,
                                                 ChBNotMicrosoftPass.Checked.ToString, ChBBezZalohy.Checked.ToString})
            Dim ini As List(Of String) = New PJK.ZpracNast().LoadIni(False).ToList
            ' Padding makes indexes 1 and 2 exist when nastav.ini is missing or short; for
            ' example, a one-line file becomes three lines.
            While ini.Count < 3
                ini.Add("")
            End While
            ini(1) = TBPassAdmin.Text
            ini(2) = TBPassUziv.Text
            IO.File.WriteAllLines(PJK.ZpracNast.SouborIni, ini)
            Close()
        End Sub
    End Class
End Namespace
