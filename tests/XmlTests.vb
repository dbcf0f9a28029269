Imports Xunit
Imports _dallaDex

Public Class XmlTests
    <Fact>
    Public Sub StringsComeBackFromBase64Xml()
        ' The same temporary path is written and then read back, so an earlier run's file is
        ' overwritten rather than read.
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath(), "dallaDexArray.xml")
        ' The strings mix Chinese text, braces, a colon and a space, so the round trip must keep
        ' characters that XML or a file's encoding could otherwise alter.
        Dim Strings() As String = {"客户名称", "Account", "{!Account:Name} 电话"}
        mXml.CreateOutput(Strings, File)
        Assert.Equal(Strings, mXml.ReadXml(File))
    End Sub

    <Fact>
    Public Sub ItemsComeBackWithTheirAttributes()
        Dim DataType As String = IO.Path.Combine(IO.Path.GetTempPath(), "dallaDexItems")
        ' Items(1) declares two elements, 0 and 1. The first gets two name/value pairs and the
        ' second gets one, so each item must come back with exactly its own pairs.
        Dim Items(1) As mXml.mXmlItem
        Items(0).mItemName = "relatedLists"
        Items(0).mitemArray = {New mXml.mXmlData With {.mName = "name", .mValue = "Contact"}, New mXml.mXmlData With {.mName = "label", .mValue = "联系人"}}
        Items(1).mItemName = "relatedLists"
        Items(1).mitemArray = {New mXml.mXmlData With {.mName = "name", .mValue = "Account"}}
        Dim Xml As New mXml
        ' DataType is a path without an extension, and writing and reading use the same value, so
        ' both calls resolve it to the same file.
        Xml.mCreateXml(DataType, Items)

        Dim Read() As mXml.mXmlItem = Xml.mReadXml(DataType)
        Assert.Equal(2, Read.Length)
        For i As Integer = 0 To 1
            Assert.Equal("relatedLists", Read(i).mItemName)
            Assert.Equal(Items(i).mitemArray, Read(i).mitemArray)
        Next
    End Sub
End Class
