Imports System.Drawing.Drawing2D

''' <summary>
''' Module members are shared and reachable without qualification, so ThreadColors and the helper
''' functions below act as one global table and toolkit for the program.
''' </summary>
Public Module Misc

    ''' <summary>
    ''' Marked serializable so thread colours can be written out with the data that holds them.
    ''' </summary>
    <Serializable()> Public Class ThreadColor
        Public Description As String
        Public Color As Color
        Public Sub New(MyDescription As String, MyColor As Color)
            Description = MyDescription
            Color = MyColor
        End Sub
    End Class

    ' The 64 thread colours of Brother embroidery machines, in the order of their PES/PEC index;
    ' index 0 stands for an unknown colour.
    Public ThreadColors As New List(Of ThreadColor)

    ''' <summary>
    ''' The second list matches this one with "EmbroideryFont" added at the end.
    ''' </summary>
    Public MyTypeOfStichLines As String() = {"Single", "Double", "Triple", "Quad", "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad", "Chain", "Hand", "Wide", "Jump", "StitchPattern", "Satin", "Fill", "FillPattern", "Lettering", "Cutwork"}
    Public MyTypeOfStichLinesEngineeringMode As String() = {"Single", "Double", "Triple", "Quad", "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad", "Chain", "Hand", "Wide", "Jump", "StitchPattern", "Satin", "Fill", "FillPattern", "Lettering", "Cutwork", "EmbroideryFont"}
    Public MyTypeOfCutterTypes As String() = {"2 Cutwork Needles", "4 Cutwork Needles"}
    Public MyTypeOfSatinEditTypes As String() = {"Line", "Curve"}

    ' Timing texts of the stitch and redraw code, kept for diagnosis only.
    Public DiffTimes As String = ""
    Public TimesRedrawingGraphics As String = ""

    ''' <summary>
    ''' Names and RGB are paired by position, so both arrays must keep the same length; a shorter
    ''' RGB array makes RGB(I) throw during the loop.
    ''' </summary>
    Public Sub BuildColorTable()
        Dim Names As String() = {"Unknown", "Prussian Blue", "Blue", "Teal Green", "Cornflower Blue", "Red", "Reddish Brown", "Magenta", "Light Lilac", "Lilac", "Mint Green",
            "Deep Gold", "Orange", "Yellow", "Lime Green", "Brass", "Silver", "Russet Brown", "Cream Brown", "Pewter", "Black",
            "Ultramarine", "Royal Purple", "Dark Gray", "Dark Brown", "Deep Rose", "Light Brown", "Salmon Pink", "Vermilion", "White", "Violet",
            "Seacrest", "Sky Blue", "Pumpkin", "Cream Yellow", "Khaki", "Clay Brown", "Leaf Green", "Peacock Blue", "Gray", "Warm Gray",
            "Dark Olive", "Flesh Pink", "Pink", "Deep Green", "Lavender", "Wisteria Violet", "Beige", "Carmine", "Amber Red", "Olive Green",
            "Dark Fuchsia", "Tangerine", "Light Blue", "Emerald Green", "Purple", "Moss Green", "Flesh Pink 2", "Harvest Gold", "Electric Blue", "Lemon Yellow",
            "Fresh Green", "Orange 2", "Cream Yellow 2", "Applique"}
        ' Each value holds only red, green and blue with a zero alpha byte, so
        ' Color.FromArgb(RGB(I)) on its own would give a fully transparent colour.
        Dim RGB As Integer() = {&H0, &HE1F7C, &HA55A3, &H308777, &H4B6BAF, &HED171F, &HD15C00, &H913697, &HE49ACB, &H915FAC, &H9ED67D,
            &HE8A900, &HFEBA35, &HFFFF00, &H70BC1F, &HBA9800, &HA8A8A8, &H7D6F00, &HFFFFB3, &H4F5556, &H0,
            &HB3D91, &H770176, &H293133, &H2A1301, &HF64A8A, &HB27624, &HFCBBC4, &HFE370F, &HF0F0F0, &H6A1C8A,
            &HA8DDC4, &H2584BB, &HFEB343, &HFFF08D, &HD0A660, &HD15400, &H66BA49, &H134A46, &H878787, &HD8CCC6,
            &H435607, &HFDD9DE, &HF993BC, &H3822, &HB2AFD4, &H686AB0, &HEFE3B9, &HF73866, &HB54B64, &H132B1A,
            &HC70156, &HFE9E32, &HA8DEEB, &H673E, &H4E2990, &H2F7E20, &HFFCCCC, &HFFD911, &H95BA6, &HF0F970,
            &HE3F35B, &HFF9900, &HFFF08D, &HFFC8C8}
        ' Clearing first lets the table be rebuilt without duplicating entries.
        ThreadColors.Clear()
        For I = 0 To Names.Length - 1
            ' The outer FromArgb(255, …) keeps the colour's channels but sets alpha to 255, making
            ' every thread colour opaque.
            ThreadColors.Add(New ThreadColor(Names(I), Color.FromArgb(255, Color.FromArgb(RGB(I)))))
        Next
    End Sub

    ''' <summary>
    ''' The table is built lazily on first use. Any index outside the table, negative or too large,
    ''' falls back to entry 0, so callers never get an exception for a bad index.
    ''' </summary>
    Public Function getColorFromIndex(Index As Integer) As Color
        If ThreadColors.Count = 0 Then BuildColorTable()
        If Index < 0 Or Index >= ThreadColors.Count Then Index = 0
        Return ThreadColors(Index).Color
    End Function

    ' One filled square (end point) or circle (control point) per path point, in design units,
    ' 8 pixels wide on screen at the current zoom; the caller moves them to the screen.
    Public Sub CreateHandles(Graphic As GraphicOject)
        ' Dividing by the zoom keeps handles a constant 8 pixels on screen; at zoom 2 a handle is
        ' 4 design units wide, spanning X-2 to X+2.
        Dim HandleSize As Single = 8 / StartUp.MyNewCurrentDocument.MyCanvasControl.CurrentZoomValue
        ' Cleared so HandlePath(i) stays aligned with PathPoints(i).
        Graphic.HandlePath.Clear()
        For i = 0 To Graphic.PathPoints.Count - 1
            Dim Handle As New GraphicsPath
            Dim Bounds As New RectangleF(Graphic.PathPoints(i).X - HandleSize / 2, Graphic.PathPoints(i).Y - HandleSize / 2, HandleSize, HandleSize)
            ' A point with no entry in PointTypes is drawn as a square, so a PointTypes list
            ' shorter than PathPoints is tolerated.
            If i < Graphic.PointTypes.Count AndAlso Graphic.PointTypes(i) = "ControlPoint" Then Handle.AddEllipse(Bounds) Else Handle.AddRectangle(Bounds)
            Graphic.HandlePath.Add(Handle)
        Next
    End Sub

    Public Function IsOdd(Number As Integer) As Boolean
        ' Tests the lowest bit, which also works for negative numbers: -3 And 1 is 1, so IsOdd(-3)
        ' is True.
        Return (Number And 1) = 1
    End Function

    ''' <summary>
    ''' Builds a new list and leaves the input array unchanged.
    ''' </summary>
    Public Function TranslatePoints(Points() As PointF, dX As Single, dY As Single) As List(Of PointF)
        Dim Translated As New List(Of PointF)
        For Each P As PointF In Points
            Translated.Add(New PointF(P.X + dX, P.Y + dY))
        Next
        Return Translated
    End Function

    ' Turns the points by Angle degrees about Center, in the sense of Matrix.RotateAt.
    Public Function RotatePoints(Points As List(Of PointF), Center As PointF, Angle As Single) As List(Of PointF)
        ' ToArray works on a copy, so the caller's list is not rotated in place; an empty list
        ' skips creating the matrix.
        Dim MyPoints() As PointF = Points.ToArray
        If MyPoints.Length > 0 Then
            Using MyMatrix As New Matrix
                MyMatrix.RotateAt(Angle, Center)
                MyMatrix.TransformPoints(MyPoints)
            End Using
        End If
        Return New List(Of PointF)(MyPoints)
    End Function

    Public Function ReplaceCharacterWithCharacter(Text As String, Find As String, ReplaceWith As String) As String
        ' Replaces every occurrence of Find, using the Visual Basic Replace with its default
        ' case-sensitive comparison.
        Return Replace(Text, Find, ReplaceWith)
    End Function

End Module
