' Lets the user crop, rotate and tune one ImageInfo, and keeps the child controls in step with it.
' Setting Image hands the object to the image cutter and the description control, then binds the
' four crop controls and five adjustment controls to it. Each value-change handler writes its
' control's value into the image and runs ValidateChildren. The crop handlers also refresh the
' clipped-size label from the cutter. Escape-key and description events from the child controls
' are raised again from this control, so a host subscribes only here.
Imports DranoFen.ValnoLia.ObjectModel

Public Class ImageEditor

    Public Event BeginIgnoreEscapeKey As EventHandler

    Protected Sub OnBeginIgnoreEscapeKey()
        RaiseEvent BeginIgnoreEscapeKey(Me, EventArgs.Empty)
    End Sub
    Public Event EndIgnoreEscapeKey As EventHandler

    Protected Sub OnEndIgnoreEscapeKey()
        RaiseEvent EndIgnoreEscapeKey(Me, EventArgs.Empty)
    End Sub
    Public Event DescriptionEntered As EventHandler

    Protected Sub OnDescriptionEntered()
        RaiseEvent DescriptionEntered(Me, EventArgs.Empty)
    End Sub
    Public Event DescriptionLeaved As EventHandler

    Protected Sub OnDescriptionLeaved()
        RaiseEvent DescriptionLeaved(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Must run before a new image is bound. Adding a second binding for the same control property
    ''' throws, and without this step old bindings would keep the previous image attached.
    ''' </summary>
    Private Sub ReleaseBindings()

        CCutTop.DataBindings.Clear()
        CCutLeft.DataBindings.Clear()
        CCutRight.DataBindings.Clear()
        CCutBottom.DataBindings.Clear()
        CContrast.DataBindings.Clear()
        CBrightness.DataBindings.Clear()
        CSaturation.DataBindings.Clear()
        CGamma.DataBindings.Clear()
        CSharpness.DataBindings.Clear()

    End Sub

    ''' <summary>
    ''' Crop controls bind to the image's Clipping object, and the sliders bind to the image itself.
    ''' With no image nothing is bound, so the controls keep their last values.
    ''' </summary>
    Private Sub CreateBindings()

        If Me.Image IsNot Nothing Then

            CCutTop.DataBindings.Add("Value", Image.Clipping, "Top")
            CCutLeft.DataBindings.Add("Value", Image.Clipping, "Left")
            CCutRight.DataBindings.Add("Value", Image.Clipping, "Right")
            CCutBottom.DataBindings.Add("Value", Image.Clipping, "Bottom")

            CContrast.DataBindings.Add("Value", Image, "Contrast")
            CBrightness.DataBindings.Add("Value", Image, "Brightness")
            CSaturation.DataBindings.Add("Value", Image, "Saturation")
            CGamma.DataBindings.Add("Value", Image, "Gamma")
            CSharpness.DataBindings.Add("Value", Image, "Sharpness")

        End If

    End Sub

    ''' <summary>
    ''' Size comes from the cutter, not from Clipping, and uses group separators: 1200 by 800 shows
    ''' as 1,200 x 800 Pixel under an English culture.
    ''' </summary>
    Private Sub UpdateClippedSize()

        Dim clippedSize As Size = CImageCutter.ClippedImageSize
        CClippedSize.Text = String.Format("{0:N0} x {1:N0} Pixel", clippedSize.Width, clippedSize.Height)

    End Sub

    Private Sub CTurnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTurnLeft.Click

        Me.Image.RotateLeft()

    End Sub

    Private Sub CTurnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CTurnRight.Click

        Me.Image.RotateRight()

    End Sub

    Private Sub CResetClipping_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CResetClipping.Click

        ' The size label is recomputed right after the reset so it matches the cleared crop.
        Me.Image.Clipping.Reset()
        UpdateClippedSize()

    End Sub

    Private Sub CCutTop_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCutTop.IntegerValueChanged

        ' The value goes into Clipping directly as well as through the binding, and then the size
        ' label is recomputed so it shows the new crop at once. The other three crop sides follow
        ' the same steps.
        Me.Image.Clipping.Top = CCutTop.IntegerValue
        ValidateChildren()
        UpdateClippedSize()

    End Sub

    Private Sub CCutLeft_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCutLeft.IntegerValueChanged

        Me.Image.Clipping.Left = CCutLeft.IntegerValue
        ValidateChildren()
        UpdateClippedSize()

    End Sub

    Private Sub CCutRight_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCutRight.IntegerValueChanged

        Me.Image.Clipping.Right = CCutRight.IntegerValue
        ValidateChildren()
        UpdateClippedSize()

    End Sub

    Private Sub CCutBottom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCutBottom.IntegerValueChanged

        Me.Image.Clipping.Bottom = CCutBottom.IntegerValue
        ValidateChildren()
        UpdateClippedSize()

    End Sub

    Private Sub CContrast_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CContrast.ValueChanged

        ' Three-section format for positive, negative and zero, with an escaped literal %: 25
        ' shows +25 %, -10 shows -10 %, and 0 shows just 0. Brightness, saturation and gamma use
        ' the same format.
        Me.CContrastLabel.Text = CContrast.Value.ToString("+0 \%;-0 \%;0")
        Image.Contrast = CContrast.Value
        ValidateChildren()

    End Sub

    Private Sub CBrightness_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBrightness.ValueChanged

        Me.CBrightnessLabel.Text = CBrightness.Value.ToString("+0 \%;-0 \%;0")
        Image.Brightness = CBrightness.Value
        ValidateChildren()

    End Sub

    Private Sub CSaturation_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSaturation.ValueChanged

        Me.CSaturationLabel.Text = CSaturation.Value.ToString("+0 \%;-0 \%;0")
        Image.Saturation = CSaturation.Value
        ValidateChildren()

    End Sub

    Private Sub CGamma_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CGamma.ValueChanged

        Me.CGammaLabel.Text = CGamma.Value.ToString("+0 \%;-0 \%;0")
        Image.Gamma = CGamma.Value
        ValidateChildren()

    End Sub

    Private Sub CSharpness_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSharpness.ValueChanged

        ' Sharpness shows as the bare number, with no sign or percent.
        Me.CSharpnessLabel.Text = CSharpness.Value.ToString()
        Image.Sharpness = CSharpness.Value
        ValidateChildren()

    End Sub

    Private Sub CImageCutter_BeginIgnoreEscapeKey(ByVal sender As Object, ByVal e As System.EventArgs) Handles CImageCutter.BeginIgnoreEscapeKey

        ' Forwards the cutter's event with this control as sender.
        OnBeginIgnoreEscapeKey()

    End Sub

    Private Sub CImageCutter_EndIgnoreEscapeKey(ByVal sender As Object, ByVal e As System.EventArgs) Handles CImageCutter.EndIgnoreEscapeKey

        OnEndIgnoreEscapeKey()

    End Sub

    Private Sub CDescribedObjectControl_DescriptionEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDescribedObjectControl.DescriptionEntered

        ' Forwards the description control's event with this control as sender.
        OnDescriptionEntered()

    End Sub

    Private Sub CDescribedObjectControl_DescriptionLeaved(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDescribedObjectControl.DescriptionLeaved

        OnDescriptionLeaved()

    End Sub

    Public Property Image() As ImageInfo

        Get
            Return CImageCutter.Image
        End Get

        Set(ByVal value As ImageInfo)

            ' Order matters: old bindings go first, and the cutter must hold the new image before
            ' CreateBindings, because CreateBindings reads Image through the getter, which returns
            ' the cutter's image.
            ReleaseBindings()

            CImageCutter.Image = value
            CDescribedObjectControl.Target = value

            CreateBindings()

            If value IsNot Nothing Then
                UpdateClippedSize()
            End If

        End Set

    End Property

    Public Sub ReleaseResources()

        ' Only the cutter's resources are released; the image stays assigned.
        CImageCutter.ReleaseResources()

    End Sub

End Class
