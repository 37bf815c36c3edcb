' 009_OptionalContent: marking a page's content as optional-content layers.
Imports System.Text
Imports WebSupergoo.ABCpdf12
Imports WebSupergoo.ABCpdf12.Atoms
Imports WebSupergoo.ABCpdf12.Objects
Imports OptionalContent

Public Class OptionalContentTests

    <Fact>
    Public Sub ContentBetweenStartLayerAndEndLayerIsMarkedWithTheGroupsName()
        Dim doc As New Doc()
        Dim page = CType(doc.ObjectSoup(doc.AddPage()), Page)
        ' The writer marks content on this page.
        Dim writer As New Writer(New Properties(), page)
        Dim layer = writer.AddGroup(New Group())
        ' Each StartLayer raises Depth by one and each EndLayer lowers it, so nesting can be
        ' checked between calls.
        writer.StartLayer(layer)
        Assert.Equal(1, writer.Depth)
        page.AddLayer(New StreamObject(doc.ObjectSoup, Encoding.ASCII.GetBytes("0 0 m 100 100 l S" & vbCrLf)))
        writer.EndLayer()
        Assert.Equal(0, writer.Depth)
        ' The content added while the layer was open is wrapped in a marked-content pair: BDC with
        ' the group's resource name, OC1 for the first group on the page, and a closing EMC.
        Assert.Equal("/OC /OC1 BDC" & vbCrLf & "0 0 m 100 100 l S" & vbCrLf & "EMC" & vbCrLf,
                     Encoding.ASCII.GetString(page.GetContentData()))
    End Sub

    <Fact>
    Public Sub EachGroupOnAPageGetsItsOwnResourceName()
        Dim doc As New Doc()
        Dim page = CType(doc.ObjectSoup(doc.AddPage()), Page)
        Dim writer As New Writer(New Properties(), page)
        Dim g As New Group(), m As New MembershipGroup()
        Dim outer = writer.AddGroup(g), inner = writer.AddGroup(m)
        writer.StartLayer(outer)
        writer.StartLayer(inner)
        Assert.Equal(2, writer.Depth)
        writer.EndLayer()
        writer.EndLayer()
        ' The page's Properties resource dictionary maps each generated name to the very group
        ' object that was passed to AddGroup.
        Dim props = CType(page.Resources("Properties"), DictAtom)
        Assert.Same(g, props(outer.ResourceName))
        Assert.Same(m, props(inner.ResourceName))
        ' Nested layers nest their BDC/EMC pairs. The second group on the page is named OC2.
        Assert.Equal("/OC /OC1 BDC" & vbCrLf & "/OC /OC2 BDC" & vbCrLf & "EMC" & vbCrLf & "EMC" & vbCrLf,
                     Encoding.ASCII.GetString(page.GetContentData()))
    End Sub

End Class
