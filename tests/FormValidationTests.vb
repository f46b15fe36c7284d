''' <summary>
''' The customer, farm and product edit forms refuse a save through these checks.
''' </summary>
Public Class FormValidationTests

    <Fact>
    Public Sub PhoneNumberRuleAcceptsUkNumbersAndRefusesLetters()
        ' Each check returns True for input that must be refused. The empty string passes both the
        ' phone and the email rule.
        Assert.False(FormValidation.isInvalidPhoneNumber("01234 567890"))
        Assert.False(FormValidation.isInvalidPhoneNumber("(0123) 456-7890"))
        Assert.False(FormValidation.isInvalidPhoneNumber(""))
        Assert.True(FormValidation.isInvalidPhoneNumber("0123 ABC"))
        ' Two bracketed groups are refused even though every character is allowed.
        Assert.True(FormValidation.isInvalidPhoneNumber("(01)(02) 3"))
    End Sub

    <Fact>
    Public Sub EmailRuleNeedsTextOnBothSidesOfTheAt()
        Assert.False(FormValidation.isInvalidEmail("farmer@example.co.uk"))
        Assert.False(FormValidation.isInvalidEmail(""))
        Assert.True(FormValidation.isInvalidEmail("farmer.example.co.uk"))
        ' A space before the @ makes the address invalid.
        Assert.True(FormValidation.isInvalidEmail("farmer @example.co.uk"))
    End Sub

    <Fact>
    Public Sub RangeChecksTreatUnparsableTextAsOutOfRange()
        Assert.False(FormValidation.isInputNotInRange("100", 0, 100))
        ' The upper bound is inclusive: 100 passes and 100.1 does not.
        Assert.True(FormValidation.isInputNotInRange("100.1", 0, 100))
        Assert.True(FormValidation.isInputNotInRange("ten", 0, 100))
        ' Text that does not parse counts as zero.
        Assert.True(FormValidation.isInputZero("abc"))
        ' A value equal to the limit is not too large.
        Assert.False(FormValidation.isInputTooLarge("5", 5))
    End Sub

End Class
