Imports System.Net
Imports System.Net.Sockets

Public Class TestyObrazky
    ''' <summary>
    ''' Namespace of the card elements; Obrazky reads filepath from it.
    ''' </summary>
    Private Shared ReadOnly stk As XNamespace = "http://www.stormware.cz/schema/version_2/stock.xsd"

    ''' <summary>
    ''' Webový server na 127.0.0.1, který vrací obrázek /obr/a001.jpg a jinak 404.
    ''' </summary>
    Private Shared Function SpustServer(obrazek As Byte()) As HttpListener
        ' Binding to port 0 lets the system choose a free port. The port is read and the listener
        ' is released so that HttpListener can take that port.
        Dim volny As New TcpListener(IPAddress.Loopback, 0)
        volny.Start()
        Dim port As Integer = CType(volny.LocalEndpoint, IPEndPoint).Port
        volny.Stop()
        Dim server As New HttpListener
        server.Prefixes.Add("http://127.0.0.1:" & port & "/")
        server.Start()
        ' The loop runs on a pool thread. GetContext throws once server.Close is called, which
        ' ends the loop.
        Threading.Tasks.Task.Run(Sub()
                                     Do While server.IsListening
                                         Dim kontext As HttpListenerContext
                                         Try
                                             kontext = server.GetContext()
                                         Catch ex As Exception
                                             Exit Do
                                         End Try
                                         ' AbsolutePath excludes the query, so a URL ending in
                                         ' ?v=2 still gets the image.
                                         If kontext.Request.Url.AbsolutePath = "/obr/a001.jpg" Then
                                             kontext.Response.OutputStream.Write(obrazek, 0, obrazek.Length)
                                         Else
                                             kontext.Response.StatusCode = 404
                                         End If
                                         ' Closing the response sends it, including a 404 with an
                                         ' empty body.
                                         kontext.Response.Close()
                                     Loop
                                 End Sub)
        Return server
    End Function

    Private Shared Function Obrazky(p As Pomocnik, kod As String) As String()
        ' Returns every filepath under the card, so a picture added twice would appear twice.
        Return p.Karta(kod).Descendants(stk + "filepath").Select(Function(o) o.Value).ToArray
    End Function

    <Fact>
    Sub Stazeni_a_kopie_obrazku_a_kazdy_obrazek_na_karte_jednou()
        Using p As New Pomocnik()
            Dim obrazek As Byte() = {1, 2, 3, 4}
            Dim server As HttpListener = SpustServer(obrazek)
            Try
                Dim slozka As String = Directory.CreateDirectory(Path.Combine(p.Adresar, "obrazky")).FullName
                Dim mistni As String = p.Soubor("m6.png", "obrazek")
                Dim vSlozce As String = Path.Combine(slozka, "b001.jpg")
                File.WriteAllBytes(vSlozce, obrazek)
                Dim hl As Hlavni = p.Spust()
                hl.NUDKodZas.Value = 1
                hl.NUDObr.Value = 2
                hl.TBObrPath.Text = slozka
                ' Two identical runs, each expected to leave one picture per card.
                For beh = 1 To 2
                    p.Zpravy.Clear()
                    ' Three sources: a URL with a query, a local file outside the picture folder,
                    ' and a file already inside it.
                    TestyAktualizace.Aktualizuj(p, "Kod;Obr", "A001;" & server.Prefixes.Single & "obr/a001.jpg?v=2", "A002;" & mistni, "B001;" & vSlozce)
                    Assert.Equal({"Odeslání dokladů dokončeno."}, p.Zpravy)
                Next
                ' The download is saved in the folder as a001.jpg, the last URL segment without
                ' its query.
                Assert.Equal(obrazek, File.ReadAllBytes(Path.Combine(slozka, "a001.jpg")))
                ' A file outside the folder is copied in under its own name, m6.png.
                Assert.Equal(File.ReadAllBytes(mistni), File.ReadAllBytes(Path.Combine(slozka, "m6.png")))
                Assert.Equal({"a001.jpg"}, Obrazky(p, "A001"))
                Assert.Equal({"m6.png"}, Obrazky(p, "A002"))
                ' A file already in the folder is left as it is and referenced by its name only.
                Assert.Equal(obrazek, File.ReadAllBytes(vSlozce))
                Assert.Equal({"b001.jpg"}, Obrazky(p, "B001"))
            Finally
                server.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Sub Chybna_adresa_obrazku_zastavi_import()
        Using p As New Pomocnik()
            Dim server As HttpListener = SpustServer({1})
            Try
                Dim hl As Hlavni = p.Spust()
                hl.NUDKodZas.Value = 1
                hl.NUDObr.Value = 2
                hl.TBObrPath.Text = p.Adresar
                TestyAktualizace.Aktualizuj(p, "Kod;Obr", "A001;" & server.Prefixes.Single & "obr/neni.jpg")
                Assert.StartsWith("Stažení obrázků neproběhlo: ", p.Zpravy.Single)
                ' A failed download stops the whole import: one message, no zasoby.xml request and
                ' no picture on A001.
                Assert.False(File.Exists(Path.Combine(p.Adresar, "xml", "zasoby.xml")))
                Assert.Empty(Obrazky(p, "A001"))
            Finally
                server.Close()
            End Try
        End Using
    End Sub
End Class
