' Stand-in for SoftekBarcodeMakerLib2.BarcodeMaker: draws Barcode as black bars on white in a
' Width x Height bitmap. Code 39 encodes the text as given (the caller adds the * start and stop
' characters; letters are taken as capitals); Interleaved 2 of 5 encodes digits in pairs, with
' a leading 0 when their count is odd. Wide elements are three narrow ones; a quiet zone of ten
' narrow ones stands on each side. The bitmap is widened when Width is too small for one pixel
' a narrow element.
Public Class BarcodeMaker

    Private Const WideUnits As Integer = 3
    Private Const QuietUnits As Integer = 10

    ' Code 39: nine elements (bar, space, bar, ...), 1 = wide.
    Private Shared ReadOnly Code39 As New Dictionary(Of Char, String) From {
        {"0"c, "000110100"}, {"1"c, "100100001"}, {"2"c, "001100001"}, {"3"c, "101100000"},
        {"4"c, "000110001"}, {"5"c, "100110000"}, {"6"c, "001110000"}, {"7"c, "000100101"},
        {"8"c, "100100100"}, {"9"c, "001100100"}, {"A"c, "100001001"}, {"B"c, "001001001"},
        {"C"c, "101001000"}, {"D"c, "000011001"}, {"E"c, "100011000"}, {"F"c, "001011000"},
        {"G"c, "000001101"}, {"H"c, "100001100"}, {"I"c, "001001100"}, {"J"c, "000011100"},
        {"K"c, "100000011"}, {"L"c, "001000011"}, {"M"c, "101000010"}, {"N"c, "000010011"},
        {"O"c, "100010010"}, {"P"c, "001010010"}, {"Q"c, "000000111"}, {"R"c, "100000110"},
        {"S"c, "001000110"}, {"T"c, "000010110"}, {"U"c, "110000001"}, {"V"c, "011000001"},
        {"W"c, "111000000"}, {"X"c, "010010001"}, {"Y"c, "110010000"}, {"Z"c, "011010000"},
        {"-"c, "010000101"}, {"."c, "110000100"}, {" "c, "011000100"}, {"*"c, "010010100"},
        {"$"c, "010101000"}, {"/"c, "010100010"}, {"+"c, "010001010"}, {"%"c, "000101010"}}

    ' Interleaved 2 of 5: five elements a digit, 1 = wide.
    Private Shared ReadOnly TwoOfFive As String() = {
        "00110", "10001", "01001", "11000", "00101", "10100", "01100", "00011", "10010", "01010"}

    Public Property Width() As Integer = 200
    Public Property Height() As Integer = 50
    Public Property Barcode() As String = ""
    Public Property Type() As BarcodeType = BarcodeType.CODE_39_Normal

    Public Function MakeBarcode() As Bitmap
        ' Element widths in narrow units; even positions are bars, odd ones spaces.
        Dim elements As List(Of Integer) = If(Type = BarcodeType.Interleaved_2_of_5, EncodeTwoOfFive(), EncodeCode39())
        Dim units As Integer = 2 * QuietUnits
        For Each e As Integer In elements
            units += e
        Next
        Dim moduleWidth As Integer = Math.Max(1, Width \ units)
        Dim bitmapWidth As Integer = Math.Max(Width, units * moduleWidth)
        Dim image As New Bitmap(bitmapWidth, Math.Max(1, Height))
        Using g As Graphics = Graphics.FromImage(image)
            g.Clear(Color.White)
            ' Centre the symbol in the bitmap.
            Dim x As Integer = (bitmapWidth - units * moduleWidth) \ 2 + QuietUnits * moduleWidth
            For i As Integer = 0 To elements.Count - 1
                Dim w As Integer = elements(i) * moduleWidth
                If i Mod 2 = 0 Then
                    g.FillRectangle(Brushes.Black, x, 0, w, image.Height)
                End If
                x += w
            Next
        End Using
        Return image
    End Function

    Private Function EncodeCode39() As List(Of Integer)
        Dim elements As New List(Of Integer)
        Dim text As String = If(Barcode, "").ToUpperInvariant()
        If text = "" Then Throw New ArgumentException("There is no text to encode.")
        For Each c As Char In text
            Dim pattern As String = Nothing
            If Not Code39.TryGetValue(c, pattern) Then
                Throw New ArgumentException("Code 39 cannot encode '" & c & "'.")
            End If
            If elements.Count > 0 Then
                elements.Add(1) ' the narrow space between characters
            End If
            For Each p As Char In pattern
                elements.Add(If(p = "1"c, WideUnits, 1))
            Next
        Next
        Return elements
    End Function

    Private Function EncodeTwoOfFive() As List(Of Integer)
        Dim digits As String = If(Barcode, "")
        If digits = "" Then Throw New ArgumentException("There is no text to encode.")
        For Each c As Char In digits
            If c < "0"c OrElse c > "9"c Then
                Throw New ArgumentException("Interleaved 2 of 5 encodes digits only, not '" & c & "'.")
            End If
        Next
        If digits.Length Mod 2 = 1 Then digits = "0" & digits
        Dim elements As New List(Of Integer) From {1, 1, 1, 1} ' start: bar, space, bar, space
        For i As Integer = 0 To digits.Length - 1 Step 2
            Dim bars As String = TwoOfFive(AscW(digits(i)) - AscW("0"c))
            Dim spaces As String = TwoOfFive(AscW(digits(i + 1)) - AscW("0"c))
            For k As Integer = 0 To 4
                elements.Add(If(bars(k) = "1"c, WideUnits, 1))
                elements.Add(If(spaces(k) = "1"c, WideUnits, 1))
            Next
        Next
        elements.AddRange(New Integer() {WideUnits, 1, 1}) ' stop: wide bar, space, bar
        Return elements
    End Function

End Class
