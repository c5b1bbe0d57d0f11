Imports System.Configuration
Imports System.Reflection
Imports Xunit

''' <summary>
''' Drives the main form as the program makes it, through its controls found by name.
''' </summary>
Public Class FormTests
    Implements IDisposable

    Private ReadOnly program As Assembly = GetType(YahooLocalSearchVB.frmSearch).Assembly
    Private ReadOnly settings As ApplicationSettingsBase
    Private form As Form

    Public Sub New()
        ' Start each test from the default settings, whatever an earlier run saved.
        settings = CType(program.GetType("YahooLocalSearchVB.My.MySettings").GetProperty("Default").GetValue(Nothing), ApplicationSettingsBase)
        ' (Mono's ApplicationSettingsBase.Reset keeps the saved values.)
        For Each setting As SettingsProperty In settings.Properties
            settings(setting.Name) = setting.DefaultValue
        Next
        settings.Save()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Dispose()
    End Sub

    ''' <summary>My.MyApplication.OnCreateMainForm, as the program runs it at its start.</summary>
    Private Function CreateMainForm() As Form
        Dim application As Object = Activator.CreateInstance(program.GetType("YahooLocalSearchVB.My.MyApplication"), True)
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        application.GetType().GetMethod("OnCreateMainForm", flags).Invoke(application, Nothing)
        form = CType(application.GetType().GetProperty("MainForm", flags).GetValue(application), Form)
        form.Show()
        Return form
    End Function

    Private Function Find(ByVal name As String) As Control
        Return form.Controls.Find(name, True).Single()
    End Function

    <Fact>
    Public Sub MainFormShowsTheSavedZipCode()
        Assert.Equal("67208", CreateMainForm().Controls.Find("txtZipCode", True).Single().Text)
        form.Dispose()

        settings("MyZipCode") = "67202"
        settings.Save()
        Assert.Equal("67202", CreateMainForm().Controls.Find("txtZipCode", True).Single().Text)
    End Sub

End Class
