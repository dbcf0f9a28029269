Imports System.Xml
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' XML helpers for Base64-encoded string arrays, attribute-only item lists, and DataSets saved as
''' files under the application path.
''' </summary>
Public Class mXml

    Structure mXmlData
        Dim mName As String
        Dim mValue As String
    End Structure
    Structure mXmlItem
        Dim mItemName As String
        Dim mitemArray() As mXmlData
    End Structure

    ''' <summary>
    ''' Each string is written as a Base64 element of its UTF-16 bytes, two per character, so "ab"
    ''' gives 4 bytes. The file uses the system default encoding and is overwritten.
    ''' </summary>
    Public Shared Sub CreateOutput(ByVal theArray() As String, ByVal filename As String)
        ' 显示XML格式文件的内容
        Dim xtw As New XmlTextWriter(filename, _
          System.Text.Encoding.Default)
        xtw.Formatting = Formatting.Indented

        xtw.WriteStartDocument()
        xtw.WriteComment("Array to Base64 XML")
        xtw.WriteStartElement("array")
        xtw.WriteAttributeString("xmlns", "x", Nothing, _
          "dinoe:msdn-mag")

        Dim ss As String
        For Each ss In theArray
            xtw.WriteStartElement("x", "element", "")
            ' 把字符串转化为字节形式数据
            xtw.WriteBase64( _
              System.Text.Encoding.Unicode.GetBytes(ss), _
              0, ss.Length * 2)
            xtw.WriteEndElement()
        Next

        xtw.WriteEndDocument()
        xtw.Close()
    End Sub

    ''' <summary>
    ''' Reverses CreateOutput: each element is decoded from UTF-16 bytes, in file order. Returns
    ''' Nothing when the file has no element nodes.
    ''' </summary>
    Public Shared Function ReadXml(ByVal filename As String) As String()
        ' 把所有内容都显示在XmlTextReader中
        Dim theArray() As String
        Dim xtr As New XmlTextReader(filename)

        Using xtr
            While xtr.Read()
                If xtr.LocalName = "element" Then

                    Dim buff(1000) As Byte
                    Dim num As Integer
                    Dim mBytes As New System.IO.MemoryStream
                    ' ReadBase64 hands out up to 1000 bytes per call and 0 once the element's
                    ' content is used up.
                    Do
                        num = xtr.ReadBase64(buff, 0, 1000)
                        mBytes.Write(buff, 0, num)
                    Loop While num > 0
                    '把数组按一个或多个字节转化为字符串
                    Dim theString As String = _
                    System.Text.Encoding.Unicode.GetString(mBytes.ToArray())

                    If theArray Is Nothing Then
                        ReDim theArray(0)
                    Else
                        ' Grows the array by one: with 2 items, ReDim to upper bound 2 gives
                        ' length 3, and the new string goes to index 2.
                        ReDim Preserve theArray(theArray.Length)
                    End If
                    theArray(theArray.Length - 1) = theString

                End If
            End While
        End Using

        Return theArray
    End Function

    ''' <summary>
    ''' Builds an element named by mItemName with one attribute for each mXmlData pair.
    ''' </summary>
    Private Function mCreateItem(ByVal doc As XmlDocument, ByVal s As mXmlItem) As XmlElement
        '创建 客户化实体节点
        Dim ent As XmlElement = doc.CreateElement(s.mItemName)
        Dim tarray As mXmlData
        For Each tarray In s.mitemArray
            Dim att As XmlAttribute = doc.CreateAttribute(tarray.mName)
            att.Value = tarray.mValue
            ent.Attributes.Append(att)
        Next
        Return ent
    End Function

    Public Sub mCreateXml(ByVal DataType As String, _
                ByVal InitXml() As mXmlItem)
        '创建XML文件
        Dim ent As XmlElement
        ' The file name is DataType plus .xml, relative to the current directory, unlike
        ' WriteXmlToFile, which uses the application path.
        Dim xtw As New XmlTextWriter(DataType & ".xml", Nothing)
        xtw.Formatting = Formatting.Indented
        Dim doc As New XmlDocument()
        ' The root element carries DataType as its name attribute; each item becomes a child
        ' element of it.
        Dim xmlFile As String = "<root name=""" & DataType & """  ></root>"
        doc.LoadXml(xmlFile)
        Dim et As mXmlItem
        For Each et In InitXml
            ent = mCreateItem(doc, et)
            doc.DocumentElement.AppendChild(ent)
        Next
        doc.Save(xtw)
        xtw.Close()
    End Sub

    ''' <summary>
    ''' Reads only root children named relatedLists, so items with other names written by mCreateXml
    ''' are skipped; returns Nothing when there are none.
    ''' </summary>
    Public Function mReadXml(ByVal DataType As String) As mXmlItem()
        '读取XML文件
        Dim mdoc As New XmlDocument()
        mdoc.Load(DataType & ".xml")
        Dim mxml() As mXmlItem
        Dim mrootNode As XmlNode = mdoc.DocumentElement
        Dim mnodes As XmlNodeList = mrootNode.SelectNodes("/root/relatedLists")
        Dim mnode As XmlNode
        Dim i As Integer
        For Each mnode In mnodes
            Dim mitem As New mXmlItem
            mitem.mItemName = mnode.Name
            ' The upper bound is the count minus 1, so a node with no attributes gets an empty
            ' array.
            ReDim mitem.mitemArray(mnode.Attributes.Count - 1)
            For i = 0 To mnode.Attributes.Count - 1
                mitem.mitemArray(i).mName = mnode.Attributes(i).Name
                mitem.mitemArray(i).mValue = mnode.Attributes(i).Value
            Next
            If mxml Is Nothing Then
                ReDim mxml(0)
            Else
                ReDim Preserve mxml(mxml.Length)
            End If
            mxml(mxml.Length - 1) = mitem
        Next
        Return mxml
    End Function

    ''' <summary>
    ''' Writes the DataSet as UTF-16 XML to TableName.xml in the application path, replacing any
    ''' existing file; a Nothing DataSet writes nothing.
    ''' </summary>
    Public Shared Sub WriteXmlToFile(ByVal Ds As DataSet, ByVal TableName As String)
        '将数据集写到xml 文件中去
        If Ds Is Nothing Then
        Else
            Dim Fso As System.IO.FileStream
            Dim filename As String
            filename = VB6.GetPath & "\" & TableName & ".xml"
            Fso = New System.IO.FileStream(filename, IO.FileMode.Create)
            Dim Sw As New XmlTextWriter(Fso, System.Text.Encoding.Unicode)
            Ds.WriteXml(Sw)
            Sw.Close()
        End If
    End Sub '方法WriteXmlToFile

    ''' <summary>
    ''' Any failure, including a missing file, yields Nothing rather than an exception, so callers
    ''' test for Nothing.
    ''' </summary>
    Public Shared Function ReadXmlToDataSet(ByVal TableName As String) As DataSet
        '读取xml到数据集
        Dim filename As String
        filename = VB6.GetPath & "\" & TableName & ".xml"
        Try
            Dim Fso As System.IO.FileStream
            Dim Sr As XmlTextReader
            Dim Ds As DataSet
            Ds = New DataSet(TableName)
            Fso = New System.IO.FileStream(filename, IO.FileMode.Open)
            Using Fso
                Sr = New XmlTextReader(Fso)
                Ds.ReadXml(Sr)
                Sr.Close()
                Return Ds
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
