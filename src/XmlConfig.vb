' Keeps a flat key/value configuration in memory, backed by an XML file whose root element env
' holds one child element per key, with the element text as the value. The constructor loads the
' file into a hashtable. GetData reads from that table, and SetData updates it and persists the
' key through SaveConfig. WriteXml rewrites the whole file from the table or from a supplied one,
' which it then reloads.
Imports System.IO
Imports System.Xml

Public Class XmlConfig
    Dim XmlFilePath As String
    Dim ht As System.Collections.Hashtable

    Public Sub New(ByVal FilePath As String)
        XmlFilePath = FilePath
        ht = New System.Collections.Hashtable
        ReadXml()
    End Sub


    Private Sub ReadXml()
        Dim k, v As String
        ' A missing file leaves the table empty. The file is first created by WriteXml when
        ' SetData saves a key.
        If Not File.Exists(XmlFilePath) Then Return
        Try
            Dim objDocument As New XmlDocument
            objDocument.Load(XmlFilePath)
            Dim objNodeList As XmlNodeList = objDocument.SelectNodes("/env")
            ' A repeated element name makes Add throw. That error is not a FileNotFoundException,
            ' so it escapes the constructor.
            For Each item As XmlNode In objNodeList(0).ChildNodes
                k = item.Name
                If item.ChildNodes.Count > 0 Then
                    ' Only the first child node's value is kept. An element like <a/> has no
                    ' children and reads as an empty string.
                    v = item.ChildNodes(0).Value
                Else
                    v = ""
                End If

                ht.Add(k, v)
            Next
        Catch fex As FileNotFoundException
        End Try

    End Sub

    ''' <summary>
    ''' Loads and rewrites the whole file for one key. The key becomes an element name and part of
    ''' an XPath, so it must be a valid XML name. Errors are shown and then rethrown, so SetData
    ''' returns False.
    ''' </summary>
    Private Sub SaveConfig(ByVal strElementName As String, ByVal strElementValue As String)
        Dim xmlDoc As New XmlDocument
        ' SetData has already put the new key into ht, so WriteXml writes it along with every
        ' other cached entry.
        If Not File.Exists(XmlFilePath) Then
            WriteXml()
            Return
        End If
        Try
            xmlDoc.Load(XmlFilePath)
            Dim xmlNodeList As XmlNodeList = xmlDoc.SelectNodes("/env/" & strElementName)
            ' For key Theme, an absent /env/Theme gets a new element appended under env. An
            ' existing <Theme/> with no text gets a text node instead.
            If xmlNodeList.Count = 0 Then
                Dim xmlElement As XmlNode = xmlDoc.CreateElement(strElementName)
                xmlDoc.SelectSingleNode("/env").AppendChild(xmlElement)
                Dim xmlText As XmlText = xmlDoc.CreateTextNode(strElementValue)
                xmlElement.AppendChild(xmlText)
            Else
                If xmlNodeList(0).ChildNodes.Count > 0 Then
                    xmlNodeList(0).FirstChild.Value = strElementValue
                Else
                    Dim xmlText As XmlText = xmlDoc.CreateTextNode(strElementValue)
                    xmlNodeList(0).AppendChild(xmlText)
                End If
            End If
            xmlDoc.Save(XmlFilePath)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SaveConfig")
            Throw
        End Try
    End Sub

    Public Function GetData(ByVal strKey As String, ByVal sDefault As String) As String
        Dim sresult As String
        Dim objValue As Object = ht.Item(strKey)
        If objValue Is Nothing Then
            sresult = sDefault
            ' The default is cached only in memory. A later SetData with that same value compares
            ' equal and never reaches the file.
            ht.Item(strKey) = sDefault
        Else
            sresult = objValue.ToString()
        End If
        Return sresult
    End Function

    Public Function SetData(ByVal strKey As String, ByVal sValue As String) As Boolean
        Try
            Dim objValue As Object = ht.Item(strKey)
            If objValue Is Nothing Then
                ht.Add(strKey, sValue)
                SaveConfig(strKey, sValue)
            Else
                ' Equal values skip the disk write entirely.
                If objValue.ToString() <> sValue Then
                    ht.Item(strKey) = sValue
                    SaveConfig(strKey, sValue)
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SetData")
            Return False
        End Try
    End Function

    Public Sub WriteXml(Optional ByVal ht2 As System.Collections.Hashtable = Nothing)
        Dim e As System.Collections.IDictionaryEnumerator
        If ht2 Is Nothing Then
            e = ht.GetEnumerator()
        Else
            e = ht2.GetEnumerator()
        End If

        Dim xwriter As System.Xml.XmlTextWriter = New System.Xml.XmlTextWriter(XmlFilePath, Nothing)
        xwriter.Formatting = System.Xml.Formatting.Indented
        Try
            xwriter.WriteStartDocument()
            xwriter.WriteStartElement("env")
            While e.MoveNext 'Write each key and value!
                ' Elements come out in hashtable enumeration order, not insertion order.
                xwriter.WriteElementString(e.Key.ToString(), e.Value.ToString())
            End While
            xwriter.WriteEndElement()
            xwriter.WriteEndDocument()
            xwriter.Flush()
        Finally
            xwriter.Close()
        End Try
        ' Reloading makes ht mirror exactly what was just written from ht2.
        If Not ht2 Is Nothing Then
            ht.Clear()
            ReadXml()
        End If

    End Sub
End Class
