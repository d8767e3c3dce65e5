Imports IxnoLor
Imports Xunit

''' <summary>
''' BeginEnd.CheckItemsCheckDigit: the pallet number rule that Locations and the scan jobs rest on.
''' </summary>
Public Class CheckDigitTests

    <Theory>
    <InlineData("12345678", True)>
    <InlineData("12345670", False)>
    <InlineData("00094123456789012342", True)>
    <InlineData("00094123456789012345", False)>
    <InlineData("1234567890", True)>
    <InlineData("123456789", False)>
    Public Sub AcceptsOnlyValidItemsOfTheAcceptedLengths(ByVal szItem As String, ByVal bValid As Boolean)
        Assert.Equal(bValid, BeginEnd.CheckItemsCheckDigit(szItem))
    End Sub

End Class
