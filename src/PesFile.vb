' Reader for Brother PES embroidery files, written from the published description of the PES/PEC
' format. Only the PEC block is read: its thread colour indices and its stitch stream.
Namespace Global.PesfileModule

    Public Class PesFile
        ''' <summary>The stitch points of each colour block, in 0.1 mm with Y down, like the canvas.</summary>
        Public ColorBlocks As New List(Of List(Of PointF))
        ''' <summary>The thread of each colour block, an index into the 64-colour table (Misc.ThreadColors).</summary>
        Public ColorIndices As New List(Of Integer)

        ''' <summary>
        ''' The file starts "#PES" with the offset of the PEC block at byte 8. The PEC block holds the
        ''' colour count less one at 48, the colour indices from 49, and the stitch stream from 532:
        ''' X then Y moves, each one byte (7-bit) or, with bit 7 set, two bytes (12-bit, jump/trim
        ''' flags in the first); FE B0 xx is a colour change and FF the end.
        ''' </summary>
        Public Sub New(FileName As String)
            Dim Bytes() As Byte = IO.File.ReadAllBytes(FileName)
            If System.Text.Encoding.ASCII.GetString(Bytes, 0, 4) <> "#PES" Then Throw New IO.InvalidDataException(FileName & " is not a PES file.")
            Dim Pec As Integer = BitConverter.ToInt32(Bytes, 8)
            For I = 0 To Bytes(Pec + 48)
                ColorIndices.Add(Bytes(Pec + 49 + I))
            Next
            Dim Position As Integer = Pec + 532, X As Integer, Y As Integer
            ColorBlocks.Add(New List(Of PointF))
            Do While Bytes(Position) <> &HFF
                If Bytes(Position) = &HFE And Bytes(Position + 1) = &HB0 Then
                    ColorBlocks.Add(New List(Of PointF))
                    Position += 3
                Else
                    X += ReadMove(Bytes, Position)
                    Y += ReadMove(Bytes, Position)
                    ColorBlocks.Last.Add(New PointF(X, Y))
                End If
            Loop
        End Sub

        Private Function ReadMove(Bytes() As Byte, ByRef Position As Integer) As Integer
            Dim Value As Integer = Bytes(Position)
            Position += 1
            If (Value And &H80) = 0 Then Return If(Value > &H3F, Value - &H80, Value)
            Value = ((Value And &HF) << 8) Or Bytes(Position)
            Position += 1
            Return If(Value > &H7FF, Value - &H1000, Value)
        End Function
    End Class

End Namespace
