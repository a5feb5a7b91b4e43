Imports Needles.Common
Imports Xunit

Public Class HelperTests
    <Fact>
    Public Sub SafelyReleaseCOMObjectClearsTheCallersVariable()
        ' The caller's variable becomes Nothing, so the argument is passed ByRef. A plain object
        ' that is not a COM object is accepted as well.
        Dim Obj As Object = New Object
        Helper.SafelyReleaseCOMObject(Obj)
        Assert.Null(Obj)
    End Sub

    <Fact>
    Public Sub NullToConversionsGiveTheDefaultForNullsAndBadValues()
        Assert.Equal(12L, Helper.NullToLong("12"))
        ' Text that does not convert ("abc", "maybe"), Nothing and DBNull all give the type's
        ' default (0, "", False) instead of throwing.
        Assert.Equal(0L, Helper.NullToLong("abc"))
        Assert.Equal(0, Helper.NullToInteger(Nothing))
        Assert.Equal("5", Helper.NullToString(5))
        Assert.Equal("", Helper.NullToString(DBNull.Value))
        Assert.Equal("", Helper.NullToString(Nothing))
        Assert.True(Helper.NullToBoolean("True"))
        Assert.False(Helper.NullToBoolean("maybe"))
        Assert.Equal(1.5, Helper.NullToDouble("1.5"))
        Assert.Equal(0.0, Helper.NullToSingle(DBNull.Value))
    End Sub

    <Fact>
    Public Sub ZeroToRandomStringKeepsPositiveNumbersAndRandomizesTheRest()
        Assert.Equal("42", Helper.ZeroToRandomString(42))
        ' A zero becomes a random number, parsed back here as a Double and expected to lie between
        ' 0 and Integer.MaxValue.
        Dim Random As Double = CDbl(Helper.ZeroToRandomString(0))
        Assert.InRange(Random, 0, Integer.MaxValue)
    End Sub

    <Fact>
    Public Sub UserNamesComeFromTheSignedInUser()
        Assert.Equal(Environment.UserName, Helper.CurrentUser)
        ' UserName only has to end with the signed-in user's name, so it may carry something
        ' before it. CurrentDomainUser is the same value.
        Assert.EndsWith(Helper.CurrentUser, Helper.UserName)
        Assert.Equal(Helper.UserName, Helper.CurrentDomainUser)
    End Sub

    <Fact>
    Public Sub StripInvalidCharsAndIsStringValidAllowOnlyWordChars()
        ' Space, "-" and "#" are removed, while letters, digits and "_" stay. For IsStringValid,
        ' an empty string passes but Nothing fails.
        Assert.Equal("abc_d1", Helper.StripInvalidChars("a b-c_d#1"))
        Assert.Equal("", Helper.StripInvalidChars(Nothing))
        Assert.True(Helper.IsStringValid("abc_1"))
        Assert.True(Helper.IsStringValid(""))
        Assert.False(Helper.IsStringValid("a b"))
        Assert.False(Helper.IsStringValid(Nothing))
    End Sub

    <Fact>
    Public Sub WordHelpersSplitAtTheFirstSpaceAndCapitalize()
        ' Only first letters are raised: "SMITH" stays upper case. GetFirstWord also capitalizes
        ' its result.
        Assert.Equal("John SMITH", Helper.CapitalizeEachWord("john SMITH"))
        Assert.Equal("John", Helper.GetFirstWord("john smith jr"))
        Assert.Equal("John", Helper.GetFirstWord("john"))
        ' The doubled space after "john" is dropped and the remaining words are capitalized. A
        ' single word leaves nothing, so the result is "".
        Assert.Equal("Smith Jr", Helper.GetAllExceptFirstWord("john  smith jr"))
        Assert.Equal("", Helper.GetAllExceptFirstWord("john"))
        Assert.Equal("", Helper.GetFirstWord(Nothing))
    End Sub

    <Fact>
    Public Sub InitialsFallBackToTheFirstCharacter()
        ' The capitals J, S and M are collected in order. With no capital at all, the first
        ' character comes back as it is ("a"), and an empty string stays empty.
        Assert.Equal("JSM", Helper.GetAllUpperCaseLetters("John SMith"))
        Assert.Equal("a", Helper.GetAllUpperCaseLetters("abc"))
        Assert.Equal("", Helper.GetAllUpperCaseLetters(""))
        Assert.Equal("JS", Helper.GetFirstLetterEachWord("john SMITH"))
    End Sub

    <Fact>
    Public Sub IsDateValidRejectsTheNoDateValues()
        Assert.True(Helper.IsDateValid(#3/4/2020#))
        Assert.False(Helper.IsDateValid(Date.MinValue))
        ' Both Date.MinValue and the first of February in year one are rejected, along with text
        ' that is not a date.
        Assert.False(Helper.IsDateValid(#2/1/0001#))
        Assert.False(Helper.IsDateValid("not a date"))
    End Sub

    <Fact>
    Public Sub TrimStringArrayTrimsInPlace()
        Dim Items As String() = {" a ", "b  ", ""}
        ' The same array instance comes back with its items trimmed in place, and Nothing comes
        ' back as Nothing.
        Assert.Same(Items, Helper.TrimStringArray(Items))
        Assert.Equal({"a", "b", ""}, Items)
        Assert.Null(Helper.TrimStringArray(Nothing))
    End Sub

    <Fact>
    Public Sub BytesToGBRoundsToOneDecimal()
        ' 1610612736 bytes is 1.5 × 1024³, so the division is by 1024³ and the result is a
        ' Decimal.
        Assert.Equal(1.5D, Helper.BytesToGB(1610612736UL))
        Assert.Equal(0D, Helper.BytesToGB(0UL))
    End Sub
End Class
