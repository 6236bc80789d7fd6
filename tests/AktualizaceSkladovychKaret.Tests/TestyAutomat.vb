Imports System.Collections.ObjectModel
Imports System.Reflection
Imports AktualizaceSkladovychKaret.My
Imports Microsoft.VisualBasic.ApplicationServices

Public Class TestyAutomat
    ''' <summary>
    ''' Spustí program s danou příkazovou řádkou a počká, až se sám zavře.
    ''' </summary>
    Private Shared Sub SpustAutomat(p As Pomocnik, argument As String)
        ' Reflection sets the non-public InternalCommandLine of the VB application object, so the
        ' program sees only the given argument as its command line.
        Dim radka As PropertyInfo = GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance)
        radka.SetValue(MyProject.Application, New ReadOnlyCollection(Of String)({argument}))
        Try
            Dim hl As Hlavni = p.Hlavni
            Try
                hl.Show()
            Catch ex As ObjectDisposedException
                ' Pod Mono vyhodí Show formulář, který se zavřel už v Load.
            End Try
            ' In automatic mode the form is expected to close by itself, so the wait ends once it
            ' is disposed.
            p.Cekej(Function() hl.IsDisposed)
        Finally
            ' Resetting to an empty collection in Finally keeps the automat argument from reaching
            ' later tests in the same process.
            radka.SetValue(MyProject.Application, New ReadOnlyCollection(Of String)({}))
        End Try
    End Sub

    <Theory, InlineData(True), InlineData(False)>
    Sub Automat_se_sablonou_nacte_zazalohuje_aktualizuje_a_zapise_log(souborVNastaveni As Boolean)
        Using p As New Pomocnik({"pohoda", "", "ukazka.xml", "", "admin", "False", "False"})
            Dim cenik As String = p.Soubor("cenik.csv", "Kod;Cena", "A001;77", "A002;88")
            Dim hl As Hlavni = p.Spust()
            hl.NUDKodZas.Value = 1
            hl.NUDProdCena.Value = 2
            hl.TBVybSouSabl.Text = cenik
            hl.CBSablona.Text = "Cenik"
            Dim sablona As New PJK.SablNast
            ' Saves the current form fields under the name Cenik, which /automat:Cenik then looks
            ' up.
            sablona.SaveSablona("sablona", "Cenik", "", New ObsluhaSablona().DejRetezSablona("sablona"))
            ' When the flag is False, the main path box stays empty and the run has to take the
            ' file from the template's TBVybSouSabl value.
            If souborVNastaveni Then hl.TBVybSou.Text = cenik
            hl.RBCsv.Checked = True
            hl.Close()

            SpustAutomat(p, "/automat:Cenik")
            Assert.Empty(p.Zpravy)
            Assert.Equal("77", p.Karta("A001").Elements.Single(Function(e) e.Name.LocalName = "sellingPrice").Value)
            Assert.Single(Directory.GetFiles(Path.Combine(p.Adresar, "pohoda", "Zalohy")))
            ' Substring(20) cuts the first 20 characters of each log line, so only the message
            ' text is compared.
            Dim log = File.ReadAllLines(Directory.GetFiles(p.Adresar, "*.log").Single).Select(Function(r) r.Substring(20))
            ' Together with the empty message list, this fixes the order: load, backup, send,
            ' update.
            Assert.Equal({"Program spuštěn.", "Zahájeno načítání dat.", "Ukončeno načítání dat.", "Zahájena záloha dat.", "Ukončena záloha dat.",
                          "Zahájena odesílání dat.", "Zahájena aktualizace karet.", "Ukončena aktualizace dat."}, log)
        End Using
    End Sub

    <Fact>
    Sub Automat_s_neznamou_sablonou_hlasi_a_skonci()
        Using p As New Pomocnik()
            SpustAutomat(p, "/automat:Neni")
            Assert.Equal({"Zadaná šablona nenalezena!!!" & vbNewLine & "Konec automatického spouštění."}, p.Zpravy)
            ' An unknown template ends the run before any xml folder or log file is created.
            Assert.False(Directory.Exists(Path.Combine(p.Adresar, "xml")))
            Assert.Empty(Directory.GetFiles(p.Adresar, "*.log"))
        End Using
    End Sub
End Class
