Imports DORVOLIO.EnumsRes

Public Class ButtonTagTests
    <Fact>
    Public Sub ButtonTagNamesTheFunctionItRuns()
        Assert.Equal(BtnFunction.printTicket, EnumsTools.ToBtnEnum("printTicket"))
        Assert.Equal(BtnFunction.sql, EnumsTools.ToBtnEnum("sql"))
        ' ToBtnEnum turns a tag text into the BtnFunction member of that name. An unknown name
        ' must throw, with any exception type.
        Assert.ThrowsAny(Of Exception)(Function() EnumsTools.ToBtnEnum("noSuchFunction"))
    End Sub
End Class
