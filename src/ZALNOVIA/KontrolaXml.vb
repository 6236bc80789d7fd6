Imports System.IO
Imports <xmlns:dat="http://www.stormware.cz/schema/version_2/data.xsd">
Imports <xmlns:rsp="http://www.stormware.cz/schema/version_2/response.xsd">

Namespace Global.ZALNOVIA
    ''' <summary>
    ''' Předání datového balíku xml\&lt;název&gt;.xml XML importu Pohody a čtení její odpovědi
    ''' z xml\response\&lt;název&gt;.xml.
    ''' </summary>
    Public Class KontrolaXml
        Private Function Soubor(ParamArray casti() As String) As String
            ' Every path lies under "xml" in the current working directory at call time; with no
            ' parts the result is that folder, e.g. ("response", "a.xml") gives
            ' "<cwd>\xml\response\a.xml".
            Return Path.Combine({Directory.GetCurrentDirectory, "xml"}.Concat(casti).ToArray)
        End Function

        Private Function DejOdpoved(xmlName As String) As String
            Return Soubor("response", xmlName & ".xml")
        End Function

        ''' <summary>
        ''' Zapíše ini XML importu Pohody do xml\&lt;název&gt;.ini.
        ''' </summary>
        Public Sub DejIni(xmlName As String, databaze As String)
            ' Creating the response folder also creates the xml folder above it.
            Directory.CreateDirectory(Soubor("response"))
            ' The ini holds absolute paths, so it does not depend on the working directory the
            ' accounting program is started in.
            File.WriteAllLines(Soubor(xmlName & ".ini"), {"[XML]",
                "input_xml=" & Soubor(xmlName & ".xml"),
                "response_xml=" & DejOdpoved(xmlName),
                "database=" & databaze,
                "format_output=1"})
        End Sub

        ''' <summary>
        ''' Spustí Pohoda.exe /XML, počká na konec a vrátí "", když jsou všechny položky odpovědi
        ''' v pořádku, jinak poznámky chybných položek.
        ''' </summary>
        Public Function VolejPohodu(xmlName As String, cestaPohoda As String, uzivatel As String, heslo As String, zobrazitOkno As Boolean) As String
            Return Volej(xmlName, cestaPohoda, uzivatel, heslo, zobrazitOkno, Nothing)
        End Function

        Private Function Volej(xmlName As String, cestaPohoda As String, uzivatel As String, heslo As String, zobrazitOkno As Boolean, ByRef odpoved As XElement) As String
            ' GetFullPath turns a relative program path into an absolute one, which the error
            ' message then shows.
            Dim program As String = Path.GetFullPath(Path.Combine(cestaPohoda, "Pohoda.exe"))
            If Not File.Exists(program) Then Return "Nenalezen program " & program
            ' The previous response is deleted first so a file from an earlier run is never read
            ' as this run's answer; deleting a missing file does nothing.
            File.Delete(DejOdpoved(xmlName))
            ' User, password and ini path are each quoted so spaces inside them survive; the
            ' program runs with its own folder as working directory.
            Dim info As New ProcessStartInfo(program, "/XML """ & uzivatel & """ """ & heslo & """ """ & Soubor(xmlName & ".ini") & """") With {
                .WorkingDirectory = cestaPohoda, .UseShellExecute = False, .CreateNoWindow = Not zobrazitOkno}
            Using proces As Process = Process.Start(info)
                ' Blocks the calling thread until the program exits, which is why callers run this
                ' inside a BackgroundWorker.
                proces.WaitForExit()
            End Using
            If Not File.Exists(DejOdpoved(xmlName)) Then Return "Pohoda nevrátila odpověď " & DejOdpoved(xmlName)

            odpoved = XElement.Load(DejOdpoved(xmlName))
            Dim chyby As New List(Of String)
            ' The package state is checked, then each item; e.g. a package in error with note "X"
            ' and item "zasobyseznam0" in error give two lines.
            If odpoved.@state <> "ok" Then chyby.Add(odpoved.@note)
            For Each polozka In odpoved.<rsp:responsePackItem>.Where(Function(p) p.@state <> "ok")
                chyby.Add(polozka.@id & ": " & polozka.@note)
            Next
            Return String.Join(vbCrLf, chyby)
        End Function

        ''' <summary>
        ''' Pošle Pohodě balík s danými položkami a vrátí chybu, nebo "" a odpověď.
        ''' </summary>
        Public Function PosliData(xmlName As String, ic As String, databaze As String, cesta As String, uzivatel As String, heslo As String, polozky As IEnumerable(Of XElement), ByRef odpoved As XElement) As String
            ' Item ids are the package name plus a zero-based index, e.g. "zalozkarty0",
            ' "zalozkarty1", so an item error in the response ("id: note") points to its position
            ' in polozky.
            Dim balik = <dat:dataPack version="2.0" id=<%= xmlName %> ico=<%= ic %> application=<%= Application.ProductName %> note="">
                            <%= polozky.Select(Function(p, i) <dat:dataPackItem version="2.0" id=<%= xmlName & i %>><%= p %></dat:dataPackItem>) %>
                        </dat:dataPack>
            Directory.CreateDirectory(Soubor())
            ' Order matters: the data file and the ini must exist before Volej starts the program
            ' that reads them.
            balik.Save(Soubor(xmlName & ".xml"))
            DejIni(xmlName, databaze)
            Return Volej(xmlName, cesta, uzivatel, heslo, False, odpoved)
        End Function
    End Class
End Namespace
