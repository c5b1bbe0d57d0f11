Imports System.Net
Imports System.IO
Imports System.ComponentModel

Public Class frmSearch

    ''' <summary>
    ''' txtZipCode only exists after InitializeComponent.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        ''ensure zip code is from my settings.
        txtZipCode.Text = My.Settings.MyZipCode

    End Sub

    ''' <summary>
    ''' The zip code is saved before searching, so it is remembered even if the search fails.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ''verify input
        If txtBusinessOrProduct.Text <> String.Empty And txtZipCode.Text <> String.Empty Then
            'store zip in user settings
            My.Settings.MyZipCode = txtZipCode.Text
            'save user settings
            My.Settings.Save()
            ''submit local search
            LocalSearch(txtBusinessOrProduct.Text, txtZipCode.Text)
        Else
            MessageBox.Show("You must supply both a zip code and product/business name.", "Search Invalid")
        End If
    End Sub

    Private Sub LocalSearch(ByVal business As String, ByVal zipCode As String)

        Try

            ' Escape the name so spaces or "&" cannot break the query string, for example "A&W"
            ' becomes "A%26W".
            Dim query As String = Uri.EscapeDataString(business)
            ' Zip codes shorter than 5 characters make Substring throw, and the Catch below
            ' reports it. The box allows at most 5 characters.
            Dim zip As String = zipCode.Substring(0, 5)
            ''newer form of search url adapted to vb.net
            Dim yqlURL As String = "http://local.yahooapis.com/LocalSearchService/V2/localSearch?appid=YOUR_APP_ID" _
                    + "&query=" + query + "&zip=" + zip + "&results=20"
            Dim yqlReq As HttpWebRequest = DirectCast(WebRequest.Create(yqlURL), HttpWebRequest)
            Dim yqlResp As HttpWebResponse = DirectCast(yqlReq.GetResponse(), HttpWebResponse)
            Using yqlResp
                ''dataset will auto generate a table based on the xml returned
                Dim ds As New DataSet()
                ' The grid binds to the second generated table, so a reply that yields fewer than
                ' two tables throws and is reported.
                ds.ReadXml(yqlResp.GetResponseStream())
                ''bind data
                dataGridView1.DataSource = ds.Tables(1)
                ''refresh after binding.
                Me.dataGridView1.Refresh()
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error")
        End Try

    End Sub

    ''prompts use their default web browser to open the specific result from the search - not results page:
    Private Sub mapURLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mapURLToolStripMenuItem.Click
        Try
            ' Column 10 depends on the column order of the generated table. No selected row or an
            ' empty cell throws here and is caught.
            OpenWebPage(dataGridView1.SelectedRows(0).Cells(10).Value.ToString())
        Catch
            MessageBox.Show("Invalid or Missing URL", "Map URL Error")
        End Try
    End Sub
    Private Sub businessURLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles businessURLToolStripMenuItem.Click
        Try
            OpenWebPage(dataGridView1.SelectedRows(0).Cells(11).Value.ToString())
        Catch
            MessageBox.Show("Invalid or Missing URL", "Business URL Error")
        End Try
    End Sub

    Private Sub detailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles detailsToolStripMenuItem.Click
        Try
            OpenWebPage(dataGridView1.SelectedRows(0).Cells(8).Value.ToString())
        Catch
            MessageBox.Show("Invalid or Missing URL", "Business Details URL Error")
        End Try
    End Sub

    ''' <summary>
    ''' Only absolute http or https addresses reach Process.Start. Anything else throws.
    ''' </summary>
    Private Shared Sub OpenWebPage(ByVal url As String)
        Dim target As Uri = Nothing
        If Not Uri.TryCreate(url, UriKind.Absolute, target) OrElse _
           (target.Scheme <> Uri.UriSchemeHttp AndAlso target.Scheme <> Uri.UriSchemeHttps) Then
            Throw New ArgumentException("Invalid or Missing URL", "url")
        End If
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start("xdg-open", target.AbsoluteUri)
        Else
            Process.Start(target.AbsoluteUri)
        End If
    End Sub

End Class
