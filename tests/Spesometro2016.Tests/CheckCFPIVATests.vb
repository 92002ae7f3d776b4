Public Class CheckCFPIVATests

    <Fact>
    Public Sub CodiceFiscale_ValidoAncheOmocodico()
        Assert.True(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale("RSSMRA85T10A562S"))
        ' The last digit of the municipality code replaced by its omocodia letter (2 -> N).
        Assert.True(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale("RSSMRA85T10A56NH"))
    End Sub

    <Fact>
    Public Sub CodiceFiscale_Errato()
        ' Length.
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale("RSSMRA85T10A562"))
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale(DBNull.Value))
        ' Characters, each with a check character that fits the rest: a digit among the name
        ' letters, a letter that is no omocodia letter among the digits, a letter that is no month.
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale("RSSMR485T10A562W"))
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale("RSSMRA8WT10A562J"))
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale("RSSMRA85Z10A562B"))
        ' Check character.
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckCodFiscale("RSSMRA85T10A562T"))
    End Sub

    <Fact>
    Public Sub PartitaIVA_Valida()
        Assert.True(Global.Spesometro2016.basCheckCFPIVA.CheckPartitaIVA("12345678903", "IT"))
        Assert.True(Global.Spesometro2016.basCheckCFPIVA.CheckPartitaIVA("01234567897", "IT"))
    End Sub

    <Fact>
    Public Sub PartitaIVA_Errata()
        ' Length.
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckPartitaIVA("1234567890", "IT"))
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckPartitaIVA(DBNull.Value, "IT"))
        ' Characters.
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckPartitaIVA("1234567890A", "IT"))
        ' Check digit: a plain sum of the first ten digits would give 5, the doubling of the even
        ' positions gives 3.
        Assert.False(Global.Spesometro2016.basCheckCFPIVA.CheckPartitaIVA("12345678905", "IT"))
    End Sub

End Class
