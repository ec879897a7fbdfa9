' Sharpens a 24-bit RGB bitmap in place by convolution. SharpenBitmap builds a weight matrix that
' falls off with distance from its centre. It turns that matrix into a kernel that doubles the
' centre against negated surroundings, rescales it to about 15 bits, and passes it to Render.
' Render copies the locked pixels into a byte array and keeps an untouched copy as the source. It
' then convolves rows either on the calling thread or split across one thread per processor, and
' copies the result back. Pixels closer than half a kernel to any edge keep their original values.
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Threading

Public Module ImageSharper

    ''' <summary>
    ''' One copy exists per thread. Clone is shallow, so Weights, SourceData and PixelData are
    ''' shared, and only scalars such as YMin and YMax are per thread. The kernel reads the
    ''' unchanged SourceData and writes PixelData, so no pixel sees an already sharpened neighbour.
    ''' </summary>
    Private Structure RenderPortionParameters
        Public Weights As Integer()()
        Public BitmapWidth As Integer
        Public BitmapHeight As Integer
        Public YMin As Integer
        Public YMax As Integer
        Public XMin As Integer
        Public XMax As Integer
        ''' <summary>
        ''' Negative half kernel size, moving from the target pixel to the window's top-left corner.
        ''' </summary>
        Public FXOffset As Integer
        Public FYOffset As Integer
        ''' <summary>
        ''' Sum of the kernel weights, used as the divisor that keeps brightness unchanged.
        ''' </summary>
        Public ColorFactor As Integer
        Public WeightsWidth As Integer
        Public WeightsHeight As Integer
        Public Stride As Integer
        Public PixelData() As Byte
        Public SourceData() As Byte

        Public Function Clone() As RenderPortionParameters
            Return DirectCast(Me.MemberwiseClone, RenderPortionParameters)
        End Function
    End Structure

    ''' <summary>
    ''' Entries start as 16 times the distance from the centre and are then subtracted from the
    ''' largest one, so the centre is heaviest and the far corners are 0. For amount 1 the raw
    ''' values 0, 16 and 23 become centre 23, edges 7 and corners 0.
    ''' </summary>
    Private Function CreateGaussianBlurMatrix(ByVal amount As Integer) As Integer()()
        Dim size As Integer = 1 + amount * 2
        Dim center As Integer = size \ 2
        Dim result(0 To size - 1)() As Integer
        Dim maxValue As Integer

        For i As Integer = 0 To size - 1
            Dim line(0 To size - 1) As Integer
            result(i) = line
            For j As Integer = 0 To size - 1
                result(i)(j) = CInt(16 * Math.Sqrt((j - center) * (j - center) + (i - center) * (i - center)))
            Next
        Next

        maxValue = 0
        For i As Integer = 0 To size - 1
            For j As Integer = 0 To size - 1
                If result(i)(j) > maxValue Then maxValue = result(i)(j)
            Next
        Next

        For i As Integer = 0 To size - 1
            For j As Integer = 0 To size - 1
                result(i)(j) = maxValue - result(i)(j)
            Next
        Next

        Return result
    End Function

    Private Function ArraySum(ByVal array As Integer()()) As Integer
        Dim result As Integer = 0

        For Each row As Integer() In array
            For Each weight As Integer In row
                result += weight
            Next
        Next

        Return result
    End Function

    Private Sub NormalizeWeightMatrix(ByVal weights As Integer()())
        Dim maxValue As Integer
        Dim bitOffset As Integer
        Dim absValue As Integer
        Dim sum As Integer

        maxValue = 0
        sum = 0

        For Each row As Integer() In weights
            For Each weight As Integer In row
                absValue = Math.Abs(weight)
                maxValue = Math.Max(maxValue, absValue)
                sum += absValue
            Next
        Next
        ' The sum of absolute values is never smaller than any single one, so this is the absolute
        ' sum.
        maxValue = Math.Max(sum, maxValue)

        bitOffset = 0
        ' Smallest power of two not below that sum. For the 3x3 kernel the sum is 107, giving 7
        ' and a left shift of 8.
        Do While (1 << bitOffset) < maxValue
            bitOffset += 1
        Loop
        ' Shifting so the absolute sum sits near 2^15 keeps 255 times the total well inside
        ' Integer range while giving the weights fine resolution.
        bitOffset = 15 - bitOffset

        For Each row As Integer() In weights
            For j As Integer = 0 To row.Length - 1
                If bitOffset < 0 Then
                    row(j) >>= (0 - bitOffset)
                ElseIf bitOffset > 0 Then
                    row(j) <<= bitOffset
                End If
            Next
        Next
    End Sub

    Private Sub RenderPortion(ByVal parameters As RenderPortionParameters)
        Dim strideOffset As Integer
        Dim blue As Integer
        Dim green As Integer
        Dim red As Integer
        Dim index As Integer

        ' Bytes to skip after one kernel row to reach the window's first pixel on the next image
        ' row. This includes the stride padding.
        strideOffset = parameters.Stride - parameters.WeightsWidth * 3

        For y As Integer = parameters.YMin To parameters.YMax
            For x As Integer = parameters.XMin To parameters.XMax
                Dim imgIndex As Integer

                ' Each pixel starts its sums afresh.
                blue = 0
                green = 0
                red = 0

                ' Top-left byte of the kernel window. In 24bpp data the bytes run blue, green,
                ' red, so imgIndex addresses green and imgIndex + 1 addresses red.
                index = (y + parameters.FYOffset) * parameters.Stride + (x + parameters.FXOffset) * 3
                imgIndex = index + 1

                For i As Integer = 0 To parameters.WeightsHeight - 1
                    Dim weightsLine() As Integer
                    weightsLine = parameters.Weights(i)
                    For j As Integer = 0 To parameters.WeightsWidth - 1
                        Dim factor As Integer
                        factor = weightsLine(j)
                        blue += parameters.SourceData(index) * factor
                        green += parameters.SourceData(imgIndex) * factor
                        red += parameters.SourceData(imgIndex + 1) * factor
                        index += 3
                        imgIndex += 3
                    Next
                    index += strideOffset
                    imgIndex += strideOffset
                Next

                ' ColorFactor is the sum of the already shifted weights, so the scaling cancels
                ' here apart from integer truncation.
                blue \= parameters.ColorFactor
                green \= parameters.ColorFactor
                red \= parameters.ColorFactor

                If blue < 0 Then blue = 0 Else If blue > 255 Then blue = 255
                If green < 0 Then green = 0 Else If green > 255 Then green = 255
                If red < 0 Then red = 0 Else If red > 255 Then red = 255

                ' The result goes to the window's centre pixel in PixelData, while all reads come
                ' from SourceData.
                index = y * parameters.Stride + x * 3
                parameters.PixelData(index) = CByte(blue)
                parameters.PixelData(index + 1) = CByte(green)
                parameters.PixelData(index + 2) = CByte(red)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Object overload matching ParameterizedThreadStart, used as the thread entry point.
    ''' </summary>
    Private Sub RenderPortion(ByVal parameters As Object)
        RenderPortion(DirectCast(parameters, RenderPortionParameters))
    End Sub

    Private Sub Render(ByVal bitmap As Bitmap, ByVal weights As Integer()(), _
        ByVal useAllProcessors As Boolean)
        Dim parameters As New RenderPortionParameters
        Dim data As System.Drawing.Imaging.BitmapData
        Dim imageData As IntPtr

        parameters.BitmapWidth = bitmap.Width
        parameters.BitmapHeight = bitmap.Height
        parameters.Weights = weights
        parameters.WeightsWidth = weights(0).Length
        parameters.WeightsHeight = weights.Length
        parameters.FXOffset = -parameters.WeightsWidth \ 2
        parameters.FYOffset = -parameters.WeightsHeight \ 2
        ' Only pixels whose whole window lies inside the image are processed. With width 100 and a
        ' 3-wide kernel, x runs 1 to 98.
        parameters.XMin = parameters.WeightsWidth \ 2
        parameters.YMin = parameters.WeightsHeight \ 2
        parameters.XMax = bitmap.Width - parameters.WeightsWidth \ 2 - 1
        parameters.YMax = bitmap.Height - parameters.WeightsHeight \ 2 - 1
        parameters.ColorFactor = ArraySum(weights)

        ' Skipped when the bitmap is smaller than the kernel or the weights sum to zero, which
        ' would make the division undefined.
        If (parameters.XMin <= parameters.XMax) AndAlso _
            (parameters.YMin <= parameters.YMax) AndAlso (parameters.ColorFactor <> 0) Then
            With bitmap
                data = .LockBits(New Rectangle(0, 0, bitmap.Width, bitmap.Height), _
                    Imaging.ImageLockMode.ReadWrite, Imaging.PixelFormat.Format24bppRgb
                )
                Try
                    parameters.Stride = data.Stride
                    ' Stride times height covers every row, including its padding bytes.
                    ReDim parameters.PixelData(0 To parameters.Stride * parameters.BitmapHeight - 1)
                    imageData = data.Scan0
                    Marshal.Copy(imageData, parameters.PixelData, 0, parameters.PixelData.Length)
                    ' A separate source copy lets each pixel read unsharpened neighbours even
                    ' while other rows are already written.
                    parameters.SourceData = CType(parameters.PixelData.Clone(), Byte())

                    If useAllProcessors AndAlso _
                        Environment.ProcessorCount > 1 Then
                        Dim threads(0 To Environment.ProcessorCount - 1) As Thread

                        For tnr As Integer = 0 To Environment.ProcessorCount - 1
                            ' Remaining rows divided by remaining threads, so the last thread
                            ' takes whatever is left. For example, 10 rows on 4 processors split
                            ' as 2, 2, 3 and 3. With 2 rows, the first two threads get 0 and are
                            ' not started.
                            Dim ySize As Integer = (parameters.YMax - parameters.YMin + 1) _
                                \ (Environment.ProcessorCount - tnr)

                            If ySize > 0 Then
                                ' The clone carries the current YMin as this thread's start. YMin
                                ' then advances for the next thread.
                                Dim p As RenderPortionParameters = parameters.Clone
                                p.YMax = parameters.YMin + ySize - 1
                                threads(tnr) = _
                                    New Thread(New ParameterizedThreadStart(AddressOf RenderPortion))
                                threads(tnr).Priority = ThreadPriority.BelowNormal
                                threads(tnr).Start(p)
                                parameters.YMin += ySize
                            End If
                        Next

                        ' All workers must finish before PixelData is copied back. Slots left
                        ' empty for threads with no rows are skipped.
                        For Each worker As Thread In threads
                            If worker IsNot Nothing Then
                                worker.Join()
                            End If
                        Next
                    Else
                        RenderPortion(parameters)
                    End If

                    ' Written back while the bits are still locked, before UnlockBits in the
                    ' Finally block.
                    Marshal.Copy(parameters.PixelData, 0, imageData, parameters.PixelData.Length)
                Finally
                    .UnlockBits(data)
                End Try
            End With
        End If
    End Sub

    ''' <summary>
    ''' Single-threaded by default.
    ''' </summary>
    Public Sub SharpenBitmap(ByVal bitmap As Bitmap, ByVal sharpness As Integer)
        ImageSharper.SharpenBitmap(bitmap, sharpness, False)
    End Sub

    Public Sub SharpenBitmap(ByVal bitmap As Bitmap, ByVal sharpness As Integer, _
        ByVal useAllProcessors As Boolean)
        If bitmap Is Nothing Then
            Throw New ArgumentNullException("bitmap")
        ElseIf bitmap.PixelFormat <> Imaging.PixelFormat.Format24bppRgb Then
            Throw New InvalidOperationException( _
                "Can only sharpen bitmaps of PixelFormat.Format24bppRgb.")
        ElseIf (sharpness < 1) Or (sharpness > 4) Then
            Throw New ArgumentOutOfRangeException("sharpness", _
                "sharpness must be between 1 and 4.")
        End If

        Dim weightsMatrix As Integer()()
        Dim weightsSum As Integer
        Dim weightsCenter As Integer
        ' Sharpness 1 to 4 gives amounts 1, 2, 4 and 8, and kernel sizes 3, 5, 9 and 17.
        weightsMatrix = CreateGaussianBlurMatrix(1 << (sharpness - 1))

        weightsSum = ArraySum(weightsMatrix)
        ' Index of the middle row and column, since the matrix is square with odd size.
        weightsCenter = weightsMatrix.GetLength(0) \ 2
        For i As Integer = 0 To weightsMatrix.Length - 1
            Dim line() As Integer
            line = weightsMatrix(i)
            For j As Integer = 0 To line.Length - 1
                If (i = weightsCenter) AndAlso (j = weightsCenter) Then
                    ' Centre becomes 2S minus its weight and every other weight is negated, so the
                    ' total stays S. The result is twice the pixel minus the weighted average. For
                    ' 3x3, S is 51, the centre becomes 79 and the edges become -7.
                    line(j) = 2 * weightsSum - line(j)
                Else
                    line(j) = 0 - line(j)
                End If
            Next
        Next

        NormalizeWeightMatrix(weightsMatrix)
        Render(bitmap, weightsMatrix, useAllProcessors)
    End Sub

End Module
