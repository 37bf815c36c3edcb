' Stand-in for the host CAD's drawing database object (document.DB / document.WorkDB):
' drawing calls keep the entities in Host.Entities and return their ids.
Imports System.Drawing

Public Class Database
    Private Shared Function D(xy As Object) As Double()
        Return CType(xy, Array).Cast(Of Object).Select(Function(v) CDbl(v)).ToArray()
    End Function

    Public Function putLine(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double) As Integer
        Return Log("putLine", Add("line", {x1, y1, x2, y2}).Id, x1, y1, x2, y2)
    End Function

    Public Function putcircle(ByVal cx As Double, ByVal cy As Double, ByVal r As Double) As Integer
        Return Log("putcircle", Add("circle", {cx, cy, r}).Id, cx, cy, r)
    End Function

    ''' <summary>Arc counter-clockwise from startDeg to endDeg.</summary>
    Public Function putArc(ByVal cx As Double, ByVal cy As Double, ByVal r As Double, ByVal startDeg As Double, ByVal endDeg As Double) As Integer
        Return Log("putArc", Add("arc", {cx, cy, r, startDeg, endDeg}).Id, cx, cy, r, startDeg, endDeg)
    End Function

    ''' <summary>Text at xy(0), xy(1) (further elements ignored), placed by the default justification.</summary>
    Public Function putText(ByVal xy As Object, ByVal text As String) As Integer
        Dim p = D(xy)
        Return Log("putText", Add("text", {p(0), p(1)}, text).Id, p, text)
    End Function

    Public Function SetDefJust(ByVal just As Integer) As Integer
        Dim old = DefJust
        DefJust = just
        Return Log("SetDefJust", old, just)
    End Function

    Public Function SetDefColor(ByVal color As Integer) As Integer
        Dim old = DefColor
        DefColor = color
        Return Log("SetDefColor", old, color)
    End Function

    Public Function GetDefColor() As Integer
        Return Log("GetDefColor", DefColor)
    End Function

    ''' <summary>Groups the entities ids into one block of the given kind; returns the block's id.</summary>
    Public Function MakeBlock(ByVal ids As Object, ByVal kind As Integer) As Integer
        Dim m = CType(ids, Array).Cast(Of Object).Select(Function(v) CInt(v)).ToArray()
        Dim b = Add("block", New Double() {})
        b.Members = m : b.Kind2 = kind
        Return Log("MakeBlock", b.Id, m, kind)
    End Function

    ''' <summary>Next point into xy(0), xy(1): from MDRAF_PICKS while it has one, else asked as "x,y".
    ''' False when cancelled or unreadable.</summary>
    Public Function GetPoint(ByVal xy As Object) As Boolean
        Dim s = If(Picks.Count > 0, Picks.Dequeue(), InputBox(If(Prompt, "") & " (x,y)", Host.Caption))
        Dim a = s.Split(","c)
        Dim x, y As Double
        Dim ok = a.Length = 2 AndAlso Double.TryParse(a(0), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, x) AndAlso
                 Double.TryParse(a(1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, y)
        If ok Then xy(0) = x : xy(1) = y
        Return Log("GetPoint", ok, s)
    End Function

    Public Sub SelOffAll()
        Log(Of Object)("SelOffAll", Nothing)
    End Sub

    Public Function GetEnvPscale() As Double
        Return Log("GetEnvPscale", EnvPscale)
    End Function

    ''' <summary>Name of the active drawing (the last file opened), "" for none.</summary>
    Public Function GetDrawingName() As String
        Return Log("GetDrawingName", If(Opened.Count = 0, "", Path.GetFileNameWithoutExtension(Opened.Last())))
    End Function

    Public Function GetCommentStr() As String
        Return Log("GetCommentStr", "")
    End Function

    Public Function GetEntObjAt(ByVal i As Integer) As Object
        Return Log(Of Object)("GetEntObjAt", If(i >= 0 AndAlso i < Entities.Count, Entities(i), Nothing), i)
    End Function

    ''' <summary>Writes a picture of the drawing (the entities held) to outFile; 1 = written.</summary>
    Public Function picBmp(ByVal inFile As String, ByVal outFile As String) As Integer
        Using b As New Bitmap(400, 300), g = Graphics.FromImage(b)
            g.Clear(Color.White)
            HostForm.Draw(g, b.Size)
            b.Save(outFile)
        End Using
        Return Log("picBmp", 1, inFile, outFile)
    End Function
End Class
