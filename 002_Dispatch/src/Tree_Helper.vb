' Builds a sorted tree of DropDownTreeItem objects from a hierarchical table. Load runs a stored
' procedure for the table named in TableName and turns the returned rows into nested XML through
' BuildTreeXML. It sorts every level by the Item attribute with the stylesheet from ReturnXSLT,
' then walks the sorted XML with LoadItems to rebuild RootNodes. The DataSet treeSet is shared:
' Load fills it, and BuildTreeXML queries it for each row's children. TableName must be set before
' Load, and each Load both replaces RootNodes and returns the sorted XML document.
Option Explicit On

Imports System
Imports System.Text
Imports System.IO
Imports System.XML
Imports System.XML.XPath
Imports System.XML.Xsl
Imports System.Data.SqlClient
Public Class Tree_Helper
    Dim treeSet As New DataSet
    Private _rootNodes As New DropDownTreeItemChildren
    Private _tableName As String = String.Empty

    Public Property TableName() As String
        Get
            Return _tableName
        End Get
        Set(ByVal Value As String)
            _tableName = Value
        End Set
    End Property

    Public Property RootNodes() As DropDownTreeItemChildren
        Get
            Return _rootNodes
        End Get
        Set(ByVal Value As DropDownTreeItemChildren)
            _rootNodes = Value
        End Set
    End Property

    Public Function Load(ByVal topLevelLocation As Integer) As XmlDocument
        ' Load cannot run without a table name, because the stored procedure receives it as a
        ' parameter.
        If _tableName = String.Empty Then
            Throw New Exception("Must specify table name.")
        End If

        Dim SQLSelectCommand As New SqlCommand
        Dim SQLConnection As SqlConnection = Database_Utilities.GetSQLConnection()

        ' Clearing removes rows from an earlier Load, so Fill does not add the same rows a second
        ' time.
        If treeSet.Tables.Count > 0 Then treeSet.Clear()

        With SQLSelectCommand
            .Connection = SQLConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "HierarchicalTableListTemp"
            .Parameters.Add("@TableName", SqlDbType.VarChar, 100)
            .Parameters("@TableName").Value = _tableName
            .Parameters.Add("@pk_Item", SqlDbType.Int, 4)
            ' A topLevelLocation of 0 is sent as DBNull, so the procedure gets no item id to start
            ' from.
            .Parameters("@pk_Item").Value = IIf(topLevelLocation = 0, DBNull.Value, topLevelLocation)
        End With

        Dim SQLDataAdapter As New SqlDataAdapter
        SQLDataAdapter.SelectCommand = SQLSelectCommand
        SQLConnection.Open()
        Try
            ' The Finally block closes the connection even when Fill throws.
            SQLDataAdapter.Fill(treeSet, "Tree Fill")
        Finally
            SQLConnection.Close()
        End Try

        If SQLConnection.State = ConnectionState.Open Then SQLConnection.Close()
        Dim treeSetString As New StringBuilder
        treeSetString.Append("<root>")
        Dim row As DataRow
        For Each row In treeSet.Tables(0).Rows
            ' Rows whose column 3 equals 1 never start a subtree. With topLevelLocation 0, a row
            ' starts one when column 9 equals 1; otherwise it starts one when column 9 equals
            ' topLevelLocation. Rows with a null column 9 are skipped. For example, with
            ' topLevelLocation 5, a row with column 3 = 12 and column 9 = 5 becomes a top node,
            ' and BuildTreeXML then pulls in all its descendants whatever their column 9 holds.
            If topLevelLocation = 0 Then
                If Not CBool(row(3) = 1) Then
                    If Not row(9) Is DBNull.Value Then If CBool(row(9) = 1) Then treeSetString.Append(BuildTreeXML(row))
                End If
            Else
                If Not CBool(row(3) = 1) Then
                    If Not row(9) Is DBNull.Value Then If CBool(row(9) = topLevelLocation) Then treeSetString.Append(BuildTreeXML(row))
                End If
            End If
        Next
        treeSetString.Append("</root>")

        Dim xmlDoc As New XmlDocument
        xmlDoc.LoadXml(treeSetString.ToString) ' attribute values (including &) are escaped in BuildTreeXML for the XSLT load
        Dim xslTrans As New System.Xml.Xsl.XslTransform
        Dim sr As New StringReader(ReturnXSLT)
        Dim xr As XmlReader
        xr = New XmlTextReader(sr)
        Dim myResolver As XmlResolver
        ' myResolver is never assigned, so both the stylesheet load and the transform run with a
        ' Nothing resolver and resolve no external resources.
        xslTrans.Load(xr, myResolver, Nothing)
        ' The output keeps only the Item, Abbreviation and ID attributes, so Fullstring does not
        ' reach the tree items.
        Dim xReader As XmlReader = xslTrans.Transform(xmlDoc, Nothing, myResolver)
        Dim xmlD As New XmlDocument
        xmlD.Load(xReader)
        ' RootNodes is cleared before rebuilding, so repeated loads do not accumulate top nodes.
        _rootNodes.Clear()
        Dim treeNode As DropDownTreeItem
        If xmlD.DocumentElement.ChildNodes.Count > 0 Then
            Dim xChild As XmlNode
            For Each xChild In xmlD.DocumentElement.ChildNodes
                ' LoadItems passes back a newly built item through its ByRef argument, so each
                ' pass adds a fresh top node with its whole subtree.
                LoadItems(xChild, treeNode, Nothing)
                _rootNodes.Add(treeNode)
            Next
        End If
        Return xmlD
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Works recursively through the ParentID column. A row with no children becomes a self-closing
    ''' node; otherwise its children are nested inside it, each built the same way. For example, row
    ''' ID 7 with two rows whose ParentID is 7 gives a node with ID="7" containing those two nodes.
    ''' </summary>
    Private Function BuildTreeXML(ByVal row As DataRow) As String
        Dim xmlTreeBuilder As New StringBuilder
        If treeSet.Tables(0).Select("ParentID = " & row(3)).Length = 0 Then
            Return "<node Item=""" & _
                   EscapeAttr(row(4)) & _
                   """ ID=""" & _
                   row(3) & """ Fullstring=""" & _
                   EscapeAttr(row(7)) & """ Abbreviation=""" & _
                   EscapeAttr(row(8)) & _
                   """ />"

        End If

        xmlTreeBuilder.Append("<node Item=""" & _
                               EscapeAttr(row(4)) & _
                               """ ID=""" & _
                               row(3) & """ Fullstring=""" & _
                               EscapeAttr(row(7)) & """ Abbreviation=""" & _
                               EscapeAttr(row(8)) & _
                               """>")

        Dim childRow As DataRow
        For Each childRow In treeSet.Tables(0).Select("ParentID = " & row(3))
            xmlTreeBuilder.Append(BuildTreeXML(childRow))
        Next

        xmlTreeBuilder.Append("</node>")
        Return xmlTreeBuilder.ToString
    End Function

    Private Function EscapeAttr(ByVal value As Object) As String
        ' The ampersand is replaced first, so the entities added for quotes and angle brackets are
        ' not escaped a second time. For example, A&B "x" becomes A&amp;B &quot;x&quot;.
        Return Convert.ToString(value).Replace("&", "&amp;").Replace("""", "&quot;").Replace("<", "&lt;")
    End Function

    ''' <summary>
    ''' Builds the item for this XML node, links it to parentTreeItem and recurses into each child
    ''' element. The new item goes back to the caller through the ByRef treeItem. Every node must
    ''' carry a numeric ID plus Item and Abbreviation attributes.
    ''' </summary>
    Private Sub LoadItems(ByVal xmlParentNode As XmlNode, ByRef treeItem As DropDownTreeItem, ByVal parentTreeItem As DropDownTreeItem)
        treeItem = New DropDownTreeItem(CInt(xmlParentNode.Attributes("ID").Value), xmlParentNode.Attributes("Item").Value, xmlParentNode.Attributes("Abbreviation").Value, parentTreeItem)
        Dim temp As DropDownTreeItem
        Dim seqSubItem As XmlNode
        For Each seqSubItem In xmlParentNode.ChildNodes
            LoadItems(seqSubItem, temp, treeItem)
            treeItem.Children.Add(temp)
        Next
    End Sub

    Private Function ReturnXSLT() As String

        Dim xsltString As New StringBuilder(1000)

        xsltString.Append("<?xml version=""1.0""?>")
        xsltString.Append("<xsl:stylesheet xmlns:xsl=""http://www.w3.org/1999/XSL/Transform""  version=""1.0"">")
        xsltString.Append("<xsl:template match=""root"">")
        xsltString.Append("<root>")
        xsltString.Append("<xsl:apply-templates>")
        xsltString.Append("<xsl:sort select=""@Item""/>")
        xsltString.Append("</xsl:apply-templates>")
        xsltString.Append("</root>")
        xsltString.Append("</xsl:template>")
        xsltString.Append("<xsl:template match=""node"">")
        xsltString.Append("<node>")
        xsltString.Append("<xsl:attribute name=""Item""><xsl:value-of select=""@Item""/></xsl:attribute>")
        xsltString.Append("<xsl:attribute name=""Abbreviation""><xsl:value-of select=""@Abbreviation""/></xsl:attribute>")
        xsltString.Append("<xsl:attribute name=""ID""><xsl:value-of select=""@ID""/></xsl:attribute>")
        xsltString.Append("<xsl:apply-templates>")
        xsltString.Append("<xsl:sort select=""@Item""/>")
        xsltString.Append("</xsl:apply-templates>")
        xsltString.Append("</node>")
        xsltString.Append("</xsl:template>")
        xsltString.Append("<xsl:template match=""node//node"">")
        xsltString.Append("<node>")
        xsltString.Append("<xsl:attribute name=""Item""><xsl:value-of select=""@Item""/></xsl:attribute>")
        xsltString.Append("<xsl:attribute name=""Abbreviation""><xsl:value-of select=""@Abbreviation""/></xsl:attribute>")
        xsltString.Append("<xsl:attribute name=""ID""><xsl:value-of select=""@ID""/></xsl:attribute>")
        xsltString.Append("<xsl:apply-templates>")
        xsltString.Append("<xsl:sort select=""@Item""/>")
        xsltString.Append("</xsl:apply-templates>")
        xsltString.Append("</node>")
        xsltString.Append("</xsl:template>")
        xsltString.Append("</xsl:stylesheet>")
        Return xsltString.ToString
    End Function

End Class
