Imports System.Configuration
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' Drives the main form as the program makes it, through its controls found by name.
''' </summary>
Public Class FormTests
    Implements IClassFixture(Of LocalSearchStandIn), IDisposable

    ''' <summary>
    ''' The program's other types, My.MySettings and My.MyApplication, are reached by name through
    ''' reflection from this assembly.
    ''' </summary>
    Private ReadOnly program As Assembly = GetType(YahooLocalSearchVB.frmSearch).Assembly
    ''' <summary>
    ''' Shared by the tests that set, save or reload MyZipCode.
    ''' </summary>
    Private ReadOnly settings As ApplicationSettingsBase
    ''' <summary>
    ''' Set by each CreateMainForm call. Dispose frees only the last one, so a test that creates a
    ''' second form disposes the first itself.
    ''' </summary>
    Private form As Form

    Public Sub New(ByVal service As LocalSearchStandIn)
        ' Start each test from the default settings, whatever an earlier run saved.
        ' (Mono's ApplicationSettingsBase.Reset keeps the saved values.)
        settings = CType(program.GetType("YahooLocalSearchVB.My.MySettings").GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
        For Each setting As SettingsProperty In settings.Properties
            settings(setting.Name) = setting.DefaultValue
        Next
        ' Saving makes the next settings load see the defaults, not just this in-memory copy.
        settings.Save()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
    End Sub

    ''' <summary>My.MyApplication.OnCreateMainForm, as the program runs it at its start.</summary>
    Private Sub CreateMainForm()
        ' True lets a non-public constructor be used.
        Dim application As Object = Activator.CreateInstance(program.GetType("YahooLocalSearchVB.My.MyApplication"), True)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        ' OnCreateMainForm sets MainForm, which is read straight after. Show puts the form in
        ' Application.OpenForms, where CaptionOfBoxShownBy tells it apart from a message box.
        application.GetType().GetMethod("OnCreateMainForm", flags).Invoke(application, Nothing)
        form = CType(application.GetType().GetProperty("MainForm", flags).GetValue(application), Form)
        form.Show()
    End Sub

    Private Function Find(ByVal name As String) As Control
        ' Searches nested controls too. Single throws when the name is missing or appears twice,
        ' so a renamed control fails the test here.
        Return form.Controls.Find(name, True).Single()
    End Function

    Private Function Grid() As DataGridView
        Return CType(Find("dataGridView1"), DataGridView)
    End Function

    ''' <summary>Types into the main form and clicks Search; returns what CaptionOfBoxShownBy does.</summary>
    Private Function Search(ByVal business As String, ByVal zipCode As String) As String
        CreateMainForm()
        Find("txtBusinessOrProduct").Text = business
        Find("txtZipCode").Text = zipCode
        Return CaptionOfBoxShownBy(AddressOf CType(Find("btnSearch"), Button).PerformClick)
    End Function

    ''' <summary>
    ''' Runs the click. A message box that it shows is closed from a timer that ticks inside the
    ''' box's modal loop, and its caption is returned; Nothing where no box was shown.
    ''' </summary>
    Private Function CaptionOfBoxShownBy(ByVal click As Action) As String
        Dim caption As String = Nothing
        ' This Timer's ticks are run by the message loop, which a message box's modal loop keeps
        ' pumping while click() is blocked. When no box appears, click returns and the timer is
        ' disposed before any tick, so caption stays Nothing.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form)
                                       ' The box may not be open yet at this tick; the timer tries
                                       ' again 100 ms later.
                                       If box Is Nothing Then Return
                                       caption = box.Text
                                       box.Close()
                                   End Sub
            timer.Start()
            click()
        End Using
        Return caption
    End Function

    ''' <summary>
    ''' Points xdg-open at the browser stand-in, which records the addresses that it is given in
    ''' the file whose path this returns.
    ''' </summary>
    Private Function RecordBrowsing() As String
        Dim record As String = Path.GetTempFileName()
        File.Delete(record)
        ' Environment variables set here are inherited by processes the program starts later.
        Environment.SetEnvironmentVariable("BROWSER", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "browser"))
        Environment.SetEnvironmentVariable("BROWSER_LOG", record)
        Return record
    End Function

    Private Function MenuItem(ByVal name As String) As ToolStripItem
        Return Grid().ContextMenuStrip.Items(name)
    End Function

    <Fact>
    Public Sub MainFormShowsTheSavedZipCode()
        ' With settings reset in the constructor, 67208 is the default value of MyZipCode.
        CreateMainForm()
        Assert.Equal("67208", Find("txtZipCode").Text)
        form.Dispose()

        ' After saving 67202, a freshly created form shows it, which proves the form reads
        ' MyZipCode when it is created.
        settings("MyZipCode") = "67202"
        settings.Save()
        CreateMainForm()
        Assert.Equal("67202", Find("txtZipCode").Text)
    End Sub

    <Theory>
    <InlineData("pizza", "67202", "Old Town Pie Works|Prairie Oven Pizza|Slice & Dice Pizza")>
    <InlineData("Slice & Dice", "67208", "Slice & Dice Pizza")>
    Public Sub SearchFillsTheGridNearestFirstAndSavesTheZipCode(ByVal business As String, ByVal zipCode As String, ByVal titles As String)
        Assert.Null(Search(business, zipCode))

        ' Title is a column of the table inferred from the service's XML. The expected order is
        ' nearest first, as the service sorts it.
        Dim shown = Grid().Rows.Cast(Of DataGridViewRow)().Select(Function(row) row.Cells("Title").Value.ToString())
        Assert.Equal(titles, String.Join("|", shown))
        ' Reload reads the stored values, so the check proves the search saved the zip code rather
        ' than only setting it in memory.
        settings.Reload()
        Assert.Equal(zipCode, settings("MyZipCode"))
    End Sub

    <Theory>
    <InlineData("", "67202", "Search Invalid")>
    <InlineData("pizza", "", "Search Invalid")>
    <InlineData("pizza", "6720", "Error")>
    <InlineData("pizza", "99999", "Error")>
    <InlineData("sushi", "67208", "Error")>
    Public Sub SearchErrorsShowTheirMessageBox(ByVal business As String, ByVal zipCode As String, ByVal caption As String)
        Assert.Equal(caption, Search(business, zipCode))
        ' In each case the grid is left with no rows.
        Assert.Equal(0, Grid().Rows.Count)
    End Sub

    <Theory>
    <InlineData("mapURLToolStripMenuItem", "MapUrl")>
    <InlineData("businessURLToolStripMenuItem", "BusinessUrl")>
    <InlineData("detailsToolStripMenuItem", "Url")>
    Public Sub MenuOpensTheSelectedResultsAddressInTheBrowser(ByVal item As String, ByVal column As String)
        Dim record As String = RecordBrowsing()
        Search("pizza", "67208")
        ' Setting CurrentCell selects the third row, the row the context menu acts on.
        Grid().CurrentCell = Grid().Rows(2).Cells(0)

        Assert.Null(CaptionOfBoxShownBy(AddressOf MenuItem(item).PerformClick))
        ' The browser runs as a separate process, so this polls for up to 100 × 100 ms = 10 s
        ' until the record ends with a newline, that is, until a whole line has been written.
        For wait As Integer = 1 To 100
            If File.Exists(record) AndAlso File.ReadAllText(record).EndsWith(vbLf) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' Exactly one line must be recorded, equal to the cell in the column that the menu item
        ' reads, so the address is opened unchanged and only once.
        Assert.Equal({Grid().Rows(2).Cells(column).Value.ToString()}, File.ReadAllLines(record))
    End Sub

    <Fact>
    Public Sub BusinessWithoutWebSiteShowsAnErrorAndOpensNothing()
        Dim record As String = RecordBrowsing()
        Search("Slice & Dice", "67208")

        Assert.Equal("Business URL Error", CaptionOfBoxShownBy(AddressOf MenuItem("businessURLToolStripMenuItem").PerformClick))
        Assert.False(File.Exists(record))
    End Sub

End Class
