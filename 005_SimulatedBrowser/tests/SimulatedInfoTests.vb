Public Class SimulatedInfoTests

    <Fact>
    Public Sub DefaultRegexesFindTitleAndRefreshUrlOnlyWhereThePageHasThem()
        Dim info As New SimulatedInfo()
        Dim page As String = "<html><head> <title>Search results</title> </head><body>" &
            "<meta http-equiv=""refresh"" content=""0; url=http://127.0.0.1/next?p=2"">text</body></html>"

        Assert.Equal("Search results", Regex.Match(page, info.StrTitleRegular).Groups.Item(1).Value)
        Assert.Equal("http://127.0.0.1/next?p=2", Regex.Match(page, info.StrUrlRegular).Groups.Item(3).Value)

        Dim plain As String = "<html><head><meta charset=""utf-8""><title>x</title></head><body>no refresh</body></html>"
        Assert.False(Regex.IsMatch(plain, info.StrTitleRegular))
        Assert.False(Regex.IsMatch(plain, info.StrUrlRegular))
    End Sub

End Class
