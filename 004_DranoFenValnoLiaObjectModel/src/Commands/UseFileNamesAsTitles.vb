' Gives every image whose title is blank after trimming its file name, without extension, as the
' new title. It does this through one ChangePropertyCommand per image, built on the first Execute
' and replayed by the chain afterwards.
Imports System.IO

Namespace Commands

    Public Class UseFileNamesAsTitles
        Inherits ChainedCommand

        Private myChangedTitles As Integer

        Public Sub New()
            MyBase.New("Dateinamen als Titel übernehmen")
        End Sub


        Public Overrides Sub Execute()
            ' The list is built only while it is empty, so a redo after Undo reapplies the same
            ' changes rather than rescanning titles it already set.
            If MyBase.Subcommands.Count = 0 Then
                Me.myChangedTitles = 0

                For Each source As ImageSourceBase In MyBase.Project.ImageSources
                    For Each image As ImageInfo In source.GetAllImages
                        If image.Title.Trim.Length = 0 Then
                            MyBase.Subcommands.Add(New ChangePropertyCommand(Of String) _
                                (image, "Title", Path.GetFileNameWithoutExtension(image.FileName)))
                            Me.myChangedTitles += 1
                        End If
                    Next
                Next
            End If

            MyBase.Execute()
        End Sub

        ''' <summary>
        ''' Stays zero until the first Execute, since counting happens while subcommands are built.
        ''' </summary>
        Public ReadOnly Property ChangedTitles() As Integer
            Get
                Return Me.myChangedTitles
            End Get
        End Property

    End Class

End Namespace
