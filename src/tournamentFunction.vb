' Defines enumerations for grid columns, dummy-game placement and scoring, and player-list
' columns. It also provides two helpers that read and write the inner text of a named element
' below an XmlElement. The reader searches all descendants by tag name, while the writer uses
' SelectSingleNode and appends a new child when nothing matches.
Imports System.Xml
Public Module tournamentFunction
    Public Enum showRoundColumn
        player1
        player2
        bgnumber1
        bgnumber2
        attrition1
        attrition2
        score1
        score2
        table
    End Enum

    Public Enum showResultsColumn
        position
        player
        army
        score
    End Enum

    Public Enum showPoolsColumn
        player
    End Enum

    Public Enum dummyGamePosition
        bottom
        random
    End Enum

    Public Enum dummyGameScoring
        zero
        ten
        average
    End Enum

    Public Enum playerListColumn
        name
        firstName
        army
        year
        bc
        epoche
        bgnumber
        bonusMalus
    End Enum

    Public Function getValueFromSingleXmlNode(element As XmlElement, tagname As String) As String
        Dim nodes As XmlNodeList = element.GetElementsByTagName(tagname)
        ' A missing tag returns an empty string, so it reads the same as an empty element.
        If nodes.Count > 0 Then
            Dim node As XmlNode = nodes.Item(0)
            Return node.InnerText
        Else
            Return ""
        End If
    End Function

    Public Sub setValueInXmlNode(element As XmlElement, tagname As String, value As String)
        If element IsNot Nothing Then
            Dim node As XmlNode
            node = element.SelectSingleNode(tagname)
            ' The new node is created in the element's owner document and appended as its last
            ' child.
            If (node Is Nothing) Then
                node = element.OwnerDocument.CreateElement(tagname)
                element.AppendChild(node)
            End If
            node.InnerText = value
        End If
    End Sub

End Module
