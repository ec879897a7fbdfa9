' Lets the user choose an ft Community category from a tree loaded in the background, enter the
' image prefix, log-on name and password, and checks these before the step is committed. Load
' starts the worker, which calls WebTalker.GetCategories; on completion the tree is filled
' recursively, the last used category is reselected and the saved credentials are restored. Text
' boxes write into myPublisher.Parameters, whose change events recompute CanGoForward.
' PublishingStateChanged must have set myPublisher before the worker completes or a node is
' selected, because those handlers dereference it. CommitStep verifies the log-on online, checks
' the prefix and then saves the credentials.
Namespace FTCommunity
Public Class ParametersControl

    ''' <summary>
    ''' Upper bound for the prefix length plus the digit count of the image count, as computed in
    ''' CommitStep.
    ''' </summary>
    Private Const MaxAllowedFileNameLength As Integer = 50

    ' Ein weiterer Knotentyp
    Private Class CategoryTreeNode
        Inherits TreeNode

        ''' <summary>
        ''' Read by FindNodeByCategoryId, SetCanGoForward and the selection handlers, which use its
        ''' Id without a Nothing check, so every node in the tree needs a category.
        ''' </summary>
        Private _Category As Category
        ''' <summary>
        ''' Index of this node in myNumberedNodes and myCapitalizedNodeText, so SearchNext can map
        ''' the selected node to its position in the search lists.
        ''' </summary>
        Private _Number As Integer

        ''' <summary>
        ''' The base constructor runs first with image index 0 for normal and selected state; only
        ''' then is null or empty text rejected.
        ''' </summary>
        Public Sub New(ByVal text As String)
            MyBase.New(text, 0, 0)
            If String.IsNullOrEmpty(text) Then
                Throw New ArgumentNullException("text")
            End If
        End Sub

        Public Property Category() As Category
            Get
                Return Me._Category
            End Get
            Set(ByVal value As Category)
                Me._Category = value
            End Set
        End Property

        Public Property Number() As Integer
            Get
                Return Me._Number
            End Get
            Set(ByVal value As Integer)
                Me._Number = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Stays Nothing until PublishingStateChanged fires with a non-Nothing state.
    ''' </summary>
    Private myPublisher As Publisher

    ''' <summary>
    ''' Parallel to myNumberedNodes: entry i is the upper-cased text of node i, so searching
    ''' compares strings without touching the tree.
    ''' </summary>
    Private myCapitalizedNodeText As New List(Of String)
    Private myNumberedNodes As New List(Of CategoryTreeNode)

    ''' <summary>
    ''' Pre-order recursion: each category is added before its subcategories, so A with children A1
    ''' and A2, followed by B, get numbers 0, 1, 2, 3. A Nothing parent puts the node at the tree
    ''' root.
    ''' </summary>
    Private Sub PopulateCategories(ByVal categories As CategoryCollection, ByVal parent As TreeNode)
        For Each categoryDefinition As Category In categories.GetItems(Settings.Instance.SortFtcCategories)
            Dim node As New CategoryTreeNode(categoryDefinition.Name)
            node.Category = categoryDefinition
            ' Taken before the Add below, so it equals the index the node receives in both lists.
            node.Number = myNumberedNodes.Count
            If parent Is Nothing Then
                CCategory.Nodes.Add(node)
            Else
                parent.Nodes.Add(node)
            End If
            ' Upper-cased with the current culture, like the search pattern in SearchNext, so
            ' matching ignores case.
            myCapitalizedNodeText.Add(node.Text.ToUpper(Globalization.CultureInfo.CurrentCulture))
            myNumberedNodes.Add(node)
            PopulateCategories(categoryDefinition.Subcategories, node)
        Next
    End Sub

    ''' <summary>
    ''' Depth-first search that returns the first node in pre-order whose category Id matches, or
    ''' Nothing when no node matches; each node is cast to CategoryTreeNode.
    ''' </summary>
    Private Function FindNodeByCategoryId(ByVal nodes As TreeNodeCollection, ByVal categoryId As Integer) As TreeNode
        For Each node As CategoryTreeNode In nodes
            'Knoten selbst?
            If node.Category.Id = categoryId Then
                Return node
            End If
            'Unterknoten?
            Dim subNode As TreeNode = FindNodeByCategoryId(node.Nodes, categoryId)
            If Not subNode Is Nothing Then
                Return subNode
            End If
        Next
        Return Nothing
    End Function

    Private Function FindNodeByCategoryId(ByVal categoryId As Integer) As TreeNode
        Return FindNodeByCategoryId(CCategory.Nodes, categoryId)
    End Function

    ''' <summary>
    ''' True only when a category Id is defined, the selected node shows exactly that category, and
    ''' prefix, log-on name and password are all non-empty; an empty tree or no selection therefore
    ''' keeps the wizard from advancing.
    ''' </summary>
    Private Sub SetCanGoForward()
        With myPublisher.Parameters
            Me.CanGoForward = ( _
             (.CategoryId <> Parameters.UndefinedCategoryId) AndAlso _
             ( _
               (Not CCategory.SelectedNode Is Nothing) AndAlso _
               (DirectCast(CCategory.SelectedNode, CategoryTreeNode).Category.Id = .CategoryId) AndAlso _
               (.ImagePrefix.Length > 0) AndAlso _
               (.LogOnName.Length > 0) AndAlso _
               (.Password.Length > 0) _
             ) _
            )
        End With
    End Sub

    ''' <summary>
    ''' With alwaysMoveForward False the search starts at the selected node, so typing keeps the
    ''' current match while it still fits; with True it starts at the following node. Positions wrap
    ''' with Mod, and the loop ends with a beep once the position comes back to the start index
    ''' without a match.
    ''' </summary>
    Private Sub SearchNext(ByVal alwaysMoveForward As Boolean)

        ' Leere Zeichenketten sicherheitshalber ausschließen
        If CSearchText.Text.Length > 0 And myNumberedNodes.Count > 0 Then

            ' Both sides are uppercased with the current culture, so matching ignores case.
            ' Characters such as ?, # and * in the search text act as Like wildcards. An opening
            ' bracket would start a character list, so it is taken as itself.
            Dim searchPattern As String = "*" & CSearchText.Text.ToUpper(Globalization.CultureInfo.CurrentCulture).Replace("[", "[[]") & "*"

            'Ausgangsknoten bestimmen
            Dim currentPosition As Integer

            ' Without a selection the search begins at the first node in pre-order.
            If Not CCategory.SelectedNode Is Nothing Then
                currentPosition = DirectCast(CCategory.SelectedNode, CategoryTreeNode).Number
            Else
                currentPosition = 0
            End If

            Dim nextPosition As Integer

            If alwaysMoveForward Then
                ' Example: with 5 nodes and node 4 selected, (4 + 1) Mod 5 gives 0, so the search
                ' wraps to the top.
                nextPosition = (currentPosition + 1) Mod myNumberedNodes.Count
            Else
                nextPosition = currentPosition
            End If

            Do
                If myCapitalizedNodeText(nextPosition) Like searchPattern Then
                    ' Knoten gefunden
                    CCategory.SelectedNode = myNumberedNodes(nextPosition)
                    Exit Do
                Else
                    ' Suche fortsetzen
                    nextPosition = (nextPosition + 1) Mod myNumberedNodes.Count
                    ' Suche beendet
                    If nextPosition = currentPosition Then
                        Beep()
                        Exit Do
                    End If
                End If
            Loop
        End If
    End Sub

    Private Sub ParametersControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The busy cursor stays until RunWorkerCompleted resets it.
        Me.Cursor = Cursors.AppStarting
        CBackgroundWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Binds the text boxes to the publisher's parameters and routes the parameter change events to
    ''' SetCanGoForward.
    ''' </summary>
    Private Sub ParametersControl_PublishingStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PublishingStateChanged
        If Not Me.PublishingState Is Nothing Then
            myPublisher = DirectCast(Me.PublishingState.Publisher, Publisher)
            ' Textfelder binden
            CSubcategory.DataBindings.Add("Text", myPublisher.Parameters, "Subcategory")
            CImagePrefix.DataBindings.Add("Text", myPublisher.Parameters, "ImagePrefix")
            CLogOnName.DataBindings.Add("Text", myPublisher.Parameters, "LogOnName")
            CPassword.DataBindings.Add("Text", myPublisher.Parameters, "Password")
            ' Ereignisbehandlungsroutine anmelden
            With myPublisher.Parameters
                AddHandler .CategoryIdChanged, AddressOf ParametersChangedHandler
                AddHandler .ImagePrefixChanged, AddressOf ParametersChangedHandler
                AddHandler .LogOnNameChanged, AddressOf ParametersChangedHandler
                AddHandler .PasswordChanged, AddressOf ParametersChangedHandler
            End With
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread; a failure is handed over as the Result object instead of being
    ''' thrown, so the completion handler tells the two cases apart by the Result's type.
    ''' </summary>
    Private Sub CBackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles CBackgroundWorker.DoWork
        Try
            e.Result = WebTalker.GetCategories()
        Catch ex As Exception
            e.Result = ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Result is either the downloaded collection or the exception stored by
    ''' DoWork, which the error branch casts and shows.
    ''' </summary>
    Private Sub CBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles CBackgroundWorker.RunWorkerCompleted
        Me.Cursor = Cursors.Default
        If TypeOf e.Result Is CategoryCollection Then
            ' Kategorien aus dem Web abgerufen
            CCategory.BeginUpdate()
            CCategory.Nodes.Clear()
            PopulateCategories(DirectCast(e.Result, CategoryCollection), Nothing)
            CCategory.EndUpdate()
            ' Setting SelectedNode below raises AfterSelect, which writes the same Id back into
            ' the parameters.
            If myPublisher.Parameters.CategoryId <> Parameters.UndefinedCategoryId Then
                ' Zuletzt verwendete Kategorie auswählen
                Dim node As TreeNode = FindNodeByCategoryId(myPublisher.Parameters.CategoryId)
                If node Is Nothing Then
                    ' Zuletzt verwendete Kategorie nicht mehr vorhanden
                    MessageBox.Show(Me, "Die Kategorie, unter der dieses Projekt zuletzt veröffentlicht wurde, existiert nicht mehr. Bitte wählen Sie eine andere Kategorie", ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' Zuletzt verwendeten Knoten markieren
                    CCategory.SelectedNode = node
                    ' Zuletzt verwendeten Knoten sichtbar machen
                    node.EnsureVisible()
                End If
            End If
            ' Zuletzt verwendeten Anmeldenamen einsetzen
            myPublisher.Parameters.LogOnName = My.Settings.FTCommunityUser
            ' Checkbox zunächst einmal nicht anhaken
            CRememberCredentials.Checked = False
            ' Verschlüsselung in .NET ab 2.0 möglich
            If CryptoHelper.IsSupported Then
                ' CheckBox aktivieren
                CRememberCredentials.Enabled = True
                ' Entschlüsseln und erneut einsetzen
                If My.Settings.FTCommunityPassword.Length > 0 Then
                    Try
                        ' A password that cannot be decrypted is reported and cleared, which
                        ' leaves the checkbox unchecked.
                        myPublisher.Parameters.Password = CryptoHelper.Decrypt(My.Settings.FTCommunityPassword)
                    Catch ex As System.Security.Cryptography.CryptographicException
                        MessageBox.Show(Me, "Ihr gespeichertes Kennwort konnte nicht entschlüsselt werden. Bitte geben Sie Ihr ft Community-Kennwort erneut ein. (" & ex.Message & ")", ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        myPublisher.Parameters.Password = String.Empty
                    End Try
                    ' Ist ein Kennwort vorhanden, wird das Häkchen gesetzt
                    CRememberCredentials.Checked = (myPublisher.Parameters.Password.Length > 0)
                End If
            Else
                ' CheckBox deaktivieren
                CRememberCredentials.Enabled = False
            End If
            ' Bedienelemente des Steuerelements aktivieren
            Me.Enabled = True
            CCategory.Focus()
            ' Modell aktualisieren
            myPublisher.Parameters.Categories = DirectCast(e.Result, CategoryCollection)
            ' Evaluated explicitly here since the restored selection and credentials may already
            ' allow advancing.
            SetCanGoForward()
        Else
            ' Beim Herunterladen ist ein Fehler aufgetreten, Fehlermeldung anzeigen
            MessageBox.Show(Me, "Beim Herunterladen der Kategorien ist ein Fehler aufgetreten. Stellen Sie bitte sicher, dass die Internetverbindung verfügbar ist und versuchen Sie es ggf. noch einmal." & vbCrLf & vbCrLf & DirectCast(e.Result, Exception).Message, ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub CCategory_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles CCategory.AfterSelect
        ' The cast assumes every node in the tree is a CategoryTreeNode, as PopulateCategories
        ' creates them.
        myPublisher.Parameters.CategoryId = DirectCast(CCategory.SelectedNode, CategoryTreeNode).Category.Id
    End Sub

    Private Sub CBrowseCategory_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBrowseCategory.Click
        If CCategory.SelectedNode Is Nothing Then
            Beep()
        Else
            Dim node As CategoryTreeNode = DirectCast(CCategory.SelectedNode, CategoryTreeNode)
            ' The URL is the configured base URL with the category page appended, e.g. Id 42 gives
            ' categories.php?cat_id=42, opened by the system's default handler.
            Process.Start(My.Settings.FTCommunityUrl & String.Format("categories.php?cat_id={0}", node.Category.Id))
        End If
    End Sub

    Private Sub CImagePrefix_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CImagePrefix.TextChanged
        ' Besides the data binding, each keystroke is written straight into the parameters so
        ' CanGoForward follows the input immediately.
        myPublisher.Parameters.ImagePrefix = CImagePrefix.Text
    End Sub

    Private Sub CLogOnName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLogOnName.TextChanged
        myPublisher.Parameters.LogOnName = CLogOnName.Text
    End Sub

    Private Sub CPassword_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CPassword.TextChanged
        myPublisher.Parameters.Password = CPassword.Text
    End Sub

    Private Sub ParametersChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        SetCanGoForward()
    End Sub

    Private Sub CSearchText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSearchText.TextChanged
        ' Suche ab dem aktuellen Eintrag
        SearchNext(False)
    End Sub

    Private Sub CSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSearch.Click
        ' Suche nach dem nächsten Eintrag
        SearchNext(True)
    End Sub

    ''' <summary>
    ''' Returns False to keep the user on this step; any exception raised by the log-on check or the
    ''' checks that follow it is shown and also yields False.
    ''' </summary>
    Public Overrides Function CommitStep() As Boolean
        Dim webTalker As New WebTalker(myPublisher.Parameters.LogOnName, myPublisher.Parameters.Password)
        Try
            If webTalker.CheckLogOn Then
                ' Anmeldename und Kennwort sind korrekt
                ' Prüfen, ob die Länge des Dateinamens passt
                Dim fileNameLength As Integer = myPublisher.Parameters.ImagePrefix.Length + Me.PublishingState.Project.ImageSources.GetSortedImages(True).Length.ToString.Length
                If fileNameLength > MaxAllowedFileNameLength Then
                    MessageBox.Show(Me, String.Format("Der Präfix für Bilddateinamen würde zusammen mit der laufenden Bildnummer Dateinamen ergeben, die mit {0:N0} Zeichen länger als die maximal erlaubten {1:N0} Zeichen wären. Bitte kürzen Sie den Präfix.", fileNameLength, MaxAllowedFileNameLength), ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                ' Prüfen, ob der Präfix zulässige Zeichen enthält
                'HINWEIS Inoffiziell dürfen keine Punkte verwendet werden...
                If myPublisher.Parameters.ImagePrefix.StartsWith(".") Then
                    MessageBox.Show(Me, "Das Präfix darf nicht mit einem Punkt beginnen.", ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    CImagePrefix.Focus()
                    Return False
                End If
                ' Reached only after the log-on and both prefix checks have passed.
                MyBase.CommitStep()
                ' Anmeldename und Kennwort sichern
                With myPublisher.Parameters
                    My.Settings.FTCommunityUser = .LogOnName
                    ' Without the checkbox the stored password is cleared, so no earlier saved
                    ' password remains.
                    If CRememberCredentials.Checked Then
                        My.Settings.FTCommunityPassword = CryptoHelper.Encrypt(.Password)
                    Else
                        My.Settings.FTCommunityPassword = String.Empty
                    End If
                End With
                ' Persists the user name and the encrypted or cleared password.
                My.Settings.Save()
                Return True
            Else
                ' Anmeldename oder Kennwort sind ungültig
                MessageBox.Show(Me, "Anmeldename oder Kennwort sind ungültig.", ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Anmeldefeld fokussieren, um die Eingabe bei Bedarf ändern zu können
                CLogOnName.Focus()
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(Me, "Beim Prüfen des Kennworts ist ein Fehler aufgetreten (" & ex.Message & ").", ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
End Namespace
