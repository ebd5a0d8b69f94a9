' Tajima DST export, written from the published description of the DST file format: a 512-byte
' text header, then one 3-byte record per move of the frame, then the end record.
Partial Public Class TopForm

    ''' <summary>
    ''' Writes the stitches of the objects, in list (stitch) order, as a DST file. Construction lines
    ''' and images are left out; cutwork and lettering fonts are written through their children, one
    ''' block each. Between blocks the frame jumps through the object's JumpAnchorPoints (stitched
    ''' when AddStitchesToJumpLines), and a colour change is written where the colour changes.
    ''' Design units are 0.1 mm like DST's, but DST's Y points up.
    ''' </summary>
    Public Sub ExportDSTFile(MyGraphicObjects As List(Of GraphicOject), FileName As String)
        Try
            ' Rebuilds the stitches of the objects flagged for update.
            StartUp.MyNewCurrentDocument.MyCanvasControl.PaintMe()
            Dim Dst As New DSTRecords
            Dim LastColor As Integer
            For Each Graphic In MyGraphicObjects
                If Graphic.ConstructionLine Or Graphic.ShowImage Then Continue For
                Dim Blocks As New List(Of GraphicOject) From {Graphic}
                If Graphic.TypeOfStichLine = "Cutwork" Or Graphic.TypeOfStichLine = "EmbroideryFont" Then Blocks = Graphic.ChildGraphic
                For Each Block In Blocks
                    If Block.StichLinePoints.Count = 0 Then Continue For
                    If Dst.Records.Count > 0 And Block.Color.ToArgb <> LastColor Then Dst.Add(0, 0, &HC3)
                    LastColor = Block.Color.ToArgb
                    Dim Chain As New List(Of PointF)
                    If Block Is Blocks(0) Then Chain = New List(Of PointF)(Graphic.JumpAnchorPoints)
                    Dim Stitched As Boolean = Graphic.AddStitchesToJumpLines And Chain.Count > 0
                    If Stitched Then StartUp.MyNewCurrentDocument.MyCanvasControl.AddStichesToLongLines(Chain, Graphic.StichLength)
                    Chain.Add(Block.StichLinePoints(0))
                    For Each P In Chain
                        Dst.MoveTo(P, Not Stitched)
                    Next
                    For Each P In Block.StichLinePoints
                        Dst.MoveTo(P, Graphic.TypeOfStichLine = "Jump")
                    Next
                Next
            Next
            Dst.Add(0, 0, &HF3)
            IO.File.WriteAllBytes(FileName, Dst.ToFile(IO.Path.GetFileNameWithoutExtension(FileName)))
        Catch ex As Exception
            MessageBox.Show("Exception:" & ex.ToString, "Export error:")
        End Try
    End Sub

    ''' <summary>
    ''' The records of a DST file and the frame position they lead to, in DST units (Y up).
    ''' </summary>
    Private Class DSTRecords
        Public Records As New List(Of Byte)
        Public X, Y, MinX, MaxX, MinY, MaxY, Colors As Integer

        ' A move of more than 121 in X or Y is split into equal steps; all but the last are jumps.
        Public Sub MoveTo(P As PointF, Jump As Boolean)
            Dim DX As Integer = Math.Round(P.X) - X, DY As Integer = -Math.Round(P.Y) - Y
            If Jump And DX = 0 And DY = 0 Then Exit Sub
            Dim Steps As Integer = Math.Max(1, Math.Ceiling(Math.Max(Math.Abs(DX), Math.Abs(DY)) / 121))
            Dim StartX = X, StartY = Y
            For I = 1 To Steps
                Dim NewX As Integer = StartX + Math.Round(DX * I / Steps), NewY As Integer = StartY + Math.Round(DY * I / Steps)
                Dim Bytes() As Integer = {0, 0, If(Jump Or I < Steps, &H83, 3)}
                ' Balanced-ternary digits of the move; the bits of +1,+3,+9,+27,+81 in X and Y.
                SetDigits(Bytes, NewX - X, {0, 1, 0, 1, 2}, {0, 0, 2, 2, 2}, {1, 1, 3, 3, 3})
                SetDigits(Bytes, NewY - Y, {0, 1, 0, 1, 2}, {7, 7, 5, 5, 5}, {6, 6, 4, 4, 4})
                Add(Bytes(0), Bytes(1), Bytes(2))
                X = NewX : Y = NewY
                MinX = Math.Min(MinX, X) : MaxX = Math.Max(MaxX, X) : MinY = Math.Min(MinY, Y) : MaxY = Math.Max(MaxY, Y)
            Next
        End Sub

        Private Sub SetDigits(Bytes() As Integer, Value As Integer, ByteOf() As Integer, PlusBit() As Integer, MinusBit() As Integer)
            For I = 0 To 4
                Dim Digit As Integer = ((Value Mod 3) + 3) Mod 3
                If Digit = 2 Then Digit = -1
                If Digit = 1 Then Bytes(ByteOf(I)) = Bytes(ByteOf(I)) Or (1 << PlusBit(I))
                If Digit = -1 Then Bytes(ByteOf(I)) = Bytes(ByteOf(I)) Or (1 << MinusBit(I))
                Value = (Value - Digit) \ 3
            Next
        End Sub

        Public Sub Add(B0 As Integer, B1 As Integer, B2 As Integer)
            Records.AddRange({CByte(B0), CByte(B1), CByte(B2)})
            If B2 = &HC3 Then Colors += 1
        End Sub

        Public Function ToFile(Label As String) As Byte()
            Dim Header As String = "LA:" & Strings.Left(Label, 16).PadRight(16) & vbCr &
                "ST:" & (Records.Count \ 3).ToString.PadLeft(7) & vbCr & "CO:" & Colors.ToString.PadLeft(3) & vbCr &
                "+X:" & MaxX.ToString.PadLeft(5) & vbCr & "-X:" & (-MinX).ToString.PadLeft(5) & vbCr &
                "+Y:" & MaxY.ToString.PadLeft(5) & vbCr & "-Y:" & (-MinY).ToString.PadLeft(5) & vbCr &
                "AX:" & If(X < 0, "-", "+") & Math.Abs(X).ToString.PadLeft(5) & vbCr &
                "AY:" & If(Y < 0, "-", "+") & Math.Abs(Y).ToString.PadLeft(5) & vbCr &
                "MX:+    0" & vbCr & "MY:+    0" & vbCr & "PD:******" & vbCr & Chr(&H1A)
            Dim Bytes As New List(Of Byte)(System.Text.Encoding.ASCII.GetBytes(Header.PadRight(512)))
            Bytes.AddRange(Records)
            Return Bytes.ToArray
        End Function
    End Class

End Class
