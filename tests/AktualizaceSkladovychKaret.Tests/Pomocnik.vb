Imports System.Reflection
Imports System.Threading
Imports AktualizaceSkladovychKaret.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Pracovní adresář programu s nastav.txt a kopií zástupce Pohody (adresář pohoda, jednotka
''' ukazka.xml). Okna zpráv zavírá a jejich texty ukládá do Zpravy; modální dialogy obsluhuje
''' Dialog. Hlavni je výchozí instance formuláře tak, jak ji program vytváří.
''' </summary>
Public Class Pomocnik
    Implements IDisposable

    ''' <summary>
    ''' Gives each test a temporary working directory containing Pohoda.exe and the sample unit,
    ''' makes it the current directory, and restores the old directory on Dispose. A WinForms timer
    ''' checks open forms every 50 ms. It records the text of each message box and closes it, and it
    ''' hands the next visible modal dialog, once, to the Dialog action. Cekej pumps messages so
    ''' that the timer ticks and background worker completions run on the test thread.
    ''' </summary>
    Public ReadOnly Adresar As String = Path.Combine(Path.GetTempPath(), "ask_" & Guid.NewGuid.ToString("N"))
    Public ReadOnly Zpravy As New List(Of String)
    Public Dialog As Action(Of Form)
    Private ReadOnly zavirane As New HashSet(Of Form)
    Private ReadOnly casovac As New System.Windows.Forms.Timer With {.Interval = 50}
    Private ReadOnly puvodni As String = Directory.GetCurrentDirectory

    Public Sub New(Optional nastav As String() = Nothing, Optional ini As String() = Nothing)
        Directory.CreateDirectory(Path.Combine(Adresar, "pohoda", "Data"))
        Directory.CreateDirectory(Path.Combine(Adresar, "data"))
        Dim bin As String = AppDomain.CurrentDomain.BaseDirectory
        File.Copy(Path.Combine(bin, "Pohoda.exe"), Path.Combine(Adresar, "pohoda", "Pohoda.exe"))
        File.Copy(Path.Combine(bin, "Data", "ukazka.xml"), Jednotka)
        ' The default nastav.txt has the temp Pohoda directory, no SQL server, unit ukazka.xml,
        ' SQL admin empty, user admin, SQL login False and no backup True.
        File.WriteAllLines(Path.Combine(Adresar, "nastav.txt"), If(nastav, {Path.Combine(Adresar, "pohoda"), "", "ukazka.xml", "", "admin", "False", "True"}))
        If ini IsNot Nothing Then File.WriteAllLines(Path.Combine(Adresar, "nastav.ini"), ini)
        ' The program uses relative paths such as nastav.txt and data, so this must happen before
        ' Hlavni is created.
        Directory.SetCurrentDirectory(Adresar)
        AddHandler casovac.Tick, AddressOf Obsluz
        casovac.Start()
    End Sub

    Public ReadOnly Property Jednotka As String
        Get
            Return Path.Combine(Adresar, "pohoda", "Data", "ukazka.xml")
        End Get
    End Property

    Public Function Soubor(nazev As String, ParamArray radky() As String) As String
        File.WriteAllLines(Path.Combine(Adresar, nazev), radky)
        Return Path.Combine(Adresar, nazev)
    End Function

    Public ReadOnly Property Hlavni As Hlavni
        Get
            ' This is the default form instance. Dispose sets it to Nothing so the next test gets
            ' a fresh form.
            Return MyProject.Forms.Hlavni
        End Get
    End Property

    ''' <summary>
    ''' Spustí hlavní formulář jako program (událost Load).
    ''' </summary>
    Public Function Spust() As Hlavni
        Hlavni.Show()
        ' DoEvents lets Load and queued messages run before returning.
        Application.DoEvents()
        Return Hlavni
    End Function

    Private Sub Obsluz(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" Then
                If Not f.Visible Then Continue For
                ' The timer may see a closing box on several ticks, so zavirane makes each text
                ' recorded only once. The text is read from the private field msgbox_text by
                ' reflection.
                If zavirane.Add(f) Then Zpravy.Add(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            ElseIf f.Modal AndAlso Dialog IsNot Nothing AndAlso f.Visible Then
                Dim akce As Action(Of Form) = Dialog
                ' Clearing Dialog before the invoke means one action serves one dialog; tests set
                ' it again for each dialog.
                Dialog = Nothing
                f.BeginInvoke(New MethodInvoker(Sub() akce(f)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Zpracovává zprávy formulářů, dokud podmínka neplatí (nejvýš 60 s).
    ''' </summary>
    Public Sub Cekej(podminka As Func(Of Boolean))
        Dim konec As Date = Now.AddSeconds(60)
        Do Until podminka()
            If Now > konec Then Throw New TimeoutException("Podmínka nenastala. Zprávy: " & String.Join(" | ", Zpravy))
            ' Without DoEvents, neither the timer ticks nor RunWorkerCompleted would run on this
            ' thread.
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Public Function Karta(kod As String) As XElement
        Dim stk As XNamespace = "http://www.stormware.cz/schema/version_2/stock.xsd"
        ' The unit file is read again on each call. The result is Nothing when no card has the
        ' code, and SingleOrDefault throws when two cards do.
        Return XElement.Load(Jednotka).Elements(stk + "stockHeader").SingleOrDefault(Function(k) k.Element(stk + "code")?.Value = kod)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        MyProject.Forms.Hlavni = Nothing
        casovac.Dispose()
        Directory.SetCurrentDirectory(puvodni)
    End Sub
End Class
