Imports COMPASS

Public Class LanguageTests
    <Fact>
    Public Sub EveryNameTheCodeAsksForHasAJapaneseText()
        ' Collects the second string literal of every GetCulcString call in the sources.
        Dim names = (From f In Directory.GetFiles(Path.Combine(RepoRoot, "src"), "*.vb", SearchOption.AllDirectories)
                     From m In Text.RegularExpressions.Regex.Matches(File.ReadAllText(f), "GetCulcString\(\s*""[^""]*""\s*,\s*""([^""]+)""\s*\)").Cast(Of Text.RegularExpressions.Match)()
                     Select m.Groups(1).Value).Distinct().ToList()
        ' A floor on the count catches a pattern that silently stops matching.
        Assert.True(names.Count > 150, names.Count.ToString())

        SeedSettings()
        ' Under Japanese culture, each collected name must yield a non-empty text.
        mApp.AppCulture = Globalization.CultureInfo.GetCultureInfo("ja-JP")
        For Each n In names
            Assert.False(String.IsNullOrEmpty(mApp.GetCulcString("English", n)), n)
        Next
    End Sub
End Class
