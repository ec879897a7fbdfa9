Namespace PowerPointPresentation
  Public Class ParametersControl

    Public Sub New()
      MyBase.New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' These settings need no validation, so leaving this step forward is always allowed.
    ''' </summary>
    Public Overrides Sub EnterStep()
      MyBase.EnterStep()
      CanGoForward = True
    End Sub

    Private myPublisher As Publisher
    Private Sub CLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CLayout.SelectedIndexChanged
      ' The combo box entries must stay in the same order as the Layouts values, because the
      ' selected index is cast straight to Layouts.
      myPublisher.Parameters.Layout = CType(CLayout.SelectedIndex, Layouts)
    End Sub

    Private Sub ParametersControl_PublishingStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PublishingStateChanged
      ' Bindings are only set up once a publishing state exists. Until then the controls stay
      ' unbound.
      If PublishingState IsNot Nothing Then
        'Reference the publisher for convenience
        myPublisher = CType(PublishingState.Publisher, Publisher)
        'Bind controls to properties using databinding
        CRemoveDots.DataBindings.Add("Checked", myPublisher.Parameters, "RemoveDots")
        ' Only shows the layout: CLayout_SelectedIndexChanged writes it, as Mono's binding cannot
        ' turn the Integer back into a Layouts value.
        CLayout.DataBindings.Add("SelectedIndex", myPublisher.Parameters, "Layout", False, DataSourceUpdateMode.Never)
        CUseProjectTitleForMissingImageTitles.DataBindings.Add("Checked", myPublisher.Parameters, "UseProjectTitleForMissingImageTitles")
        CMaximizeImageSpace.DataBindings.Add("Checked", myPublisher.Parameters, "MaximizeImageSpace")
        CRemoveDuplicateParagraphMarks.DataBindings.Add("Checked", myPublisher.Parameters, "RemoveDuplicateParagraphMarks")
      End If
    End Sub
  End Class
End Namespace
