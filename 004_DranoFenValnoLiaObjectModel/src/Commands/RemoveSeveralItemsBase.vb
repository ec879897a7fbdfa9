' Builds, the first time it is needed, a chain of removal subcommands for the project given to the
' constructor, using the subclass's RemoveConditionMet to choose images. In a container source,
' each matching image gets a RemoveImageInfo, and the source itself is also removed when every one
' of its images matched. A non-container source is removed or kept as a whole. Execute, Undo and
' the two count properties all reuse the list and counters built by EnsureSubcommands. After
' running or reverting, they raise one list-changed notification on the project's image sources.
Namespace Commands

    Public MustInherit Class RemoveSeveralItemsBase
        Inherits ChainedCommand

        Private myRemovedImageSources As Integer
        Private myRemovedImageInfos As Integer
        Private proj As Project
        ''' <summary>
        ''' True until the first EnsureSubcommands call, so the subcommands and counters are built
        ''' once and never duplicated.
        ''' </summary>
        Private determineSubcommands As Boolean = True


        ''' <summary>
        ''' Subclasses decide per image whether it is removed.
        ''' </summary>
        Protected MustOverride Function RemoveConditionMet(ByVal image As ImageInfo) As Boolean

        Private Sub EnsureSubcommands()
            If Me.determineSubcommands Then
                ' Cleared before the loop, so later calls skip the build and keep the list as it
                ' is.
                Me.determineSubcommands = False

                For Each source As ImageSourceBase In proj.ImageSources

                    Dim remove As Boolean
                    If source.IsContainer Then
                        ' Starts True and only turns False on a non-matching image, so an empty
                        ' container is removed as a whole.
                        remove = True

                        For Each image As ImageInfo In source.GetAllImages
                            If Me.RemoveConditionMet(image) Then
                                ' The image subcommands come before the source's own
                                ' RemoveImageSource, so the chain removes images first. The cast
                                ' means any container that is not a FolderImageSource throws
                                ' InvalidCastException.
                                MyBase.Subcommands.Add(New RemoveImageInfo(DirectCast(source, FolderImageSource), image))
                                Me.myRemovedImageInfos += 1
                            Else
                                remove = False
                            End If

                        Next
                    Else
                        ' A non-container source is judged only by its first image.
                        remove = Me.RemoveConditionMet(source.GetAllImages(0))
                    End If

                    If remove Then
                        MyBase.Subcommands.Add(New RemoveImageSource(source))
                        Me.myRemovedImageSources += 1
                    End If
                Next
            End If
        End Sub

        Protected Sub New(ByVal project As Project, ByVal description As String)
            MyBase.New(description)
            ' Kept separately because EnsureSubcommands reads this field, not MyBase.Project, so
            ' counts can be read before the chain is attached to a project.
            Me.proj = project
        End Sub

        Public Overrides Property Project() As Project
            Get
                Return MyBase.Project
            End Get
            Friend Set(ByVal value As Project)
                ' Only the constructor's project is accepted, so the precomputed subcommands
                ' always refer to the project the chain runs against.
                If value Is Me.proj Then
                    MyBase.Project = value
                Else
                    Throw New ArgumentException("Project may not be set to different values.", "Project")
                End If
            End Set
        End Property


        Public Overrides Sub Execute()
            ' Subcommands must exist before the base class runs the chain.
            Me.EnsureSubcommands()
            MyBase.Execute()

            If Me.myRemovedImageInfos > 0 Or Me.myRemovedImageSources > 0 Then
                ' One notification covers the whole batch, and it is skipped when nothing was
                ' removed.
                MyBase.Project.ImageSources.OnListChanged(New ImageSourceCollectionChangedEventArgs(Nothing))
            End If
        End Sub

        Public Overrides Sub Undo()
            MyBase.Undo()

            If Me.myRemovedImageInfos > 0 Or Me.myRemovedImageSources > 0 Then
                MyBase.Project.ImageSources.OnListChanged(New ImageSourceCollectionChangedEventArgs(Nothing))
            End If
        End Sub

        Public ReadOnly Property RemovedImageSources() As Integer
            Get
                ' Reading a count triggers the build, so callers can preview the totals before
                ' Execute.
                Me.EnsureSubcommands()
                Return Me.myRemovedImageSources
            End Get
        End Property

        Public ReadOnly Property RemovedImageInfos() As Integer
            Get
                Me.EnsureSubcommands()
                Return Me.myRemovedImageInfos
            End Get
        End Property

    End Class

End Namespace
