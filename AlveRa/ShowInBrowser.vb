' Shows CVs in an embedded web browser and creates candidates for file types the rich-text panel
' does not handle. It subscribes to the same SearchControl events as ShowCVPanel. OnShowFile
' handles .doc, .docx and .txt only when browser display is on, and handles unlisted extensions
' always; it copies the file to temp and navigates to the copy. NewCandidate accepts only files
' whose extensions are outside ShowCVPanel's list, then waits for the new candidate document.
' DocumentAdded then attaches the CV, moving it first when a folder is assigned.
Option Strict Off

Public Class ShowInBrowser

#Region " Windows Form Designer generated code "


#End Region
    Dim CVSControl As SearchControl
    Dim currentFileName As String = ""
    ''' <summary>
    ''' Original name of the file currently in the browser; it starts as "" so the first comparison
    ''' fails.
    ''' </summary>
    Dim selectedCVFilename As String = ""
    Dim monthFolder As String
    Dim bedo As BusinessComponent
    Dim currentId As String
    Dim inspector As Contact2
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Keeps script errors in displayed pages from raising dialogs.
        WebBrowser1.ScriptErrorsSuppressed = True
        ' add any initialization after the InitializeComponent() call
        With System.Threading.Thread.CurrentThread
            Dim ci As System.Globalization.CultureInfo = .CurrentCulture
            ' Same culture-independent month folder as in ShowCVPanel, restored to the user's
            ' culture afterwards.
            Try
                .CurrentCulture = New System.Globalization.CultureInfo("en-US")
                monthFolder = Date.Today.ToString("MMyyyy")
            Catch e As Exception
            Finally
                .CurrentCulture = ci
            End Try
        End With
        CVSControl = RSObjectModel.Application.ActiveDocument.DataObject
        AddHandler CVSControl.OnShowFile, AddressOf OnShowFile
        AddHandler CVSControl.OnNewCandidate, AddressOf NewCandidate
        AddHandler CVSControl.OnFileSelected, AddressOf FileSelected
    End Sub
    Private Sub OnShowFile(ByVal filename As String)
        ' A repeat request only brings the Others tab forward, without navigating again.
        If selectedCVFilename = filename Then
            CVSControl.ShowTab("Others")
            Exit Sub
        End If
        Dim ext As String = System.IO.Path.GetExtension(filename)
        ' RTF and .tmp files belong to ShowCVPanel, so they are ignored here.
        If ext = ".rtf" OrElse ext = ".tmp" Then
            Exit Sub
        ElseIf ext = ".doc" OrElse ext = ".docx" OrElse ext = ".txt" Then
            ' Uses the same setting that ShowCVPanel checks as False, so each of these files is
            ' shown by exactly one panel.
            If CVSControl.ShowInBrowser Then
                Dim tempFile As String = RRdata.FileServer.ToTempFile(filename)
                If tempFile Is Nothing = False Then
                    CVSControl.AddToDeleteList(tempFile)
                    selectedCVFilename = filename
                    CVSControl.ShowTab("Others")
                    WebBrowser1.Navigate(tempFile)
                End If
            End If
        Else
            ' Every other extension, including .htm, is shown in the browser regardless of the
            ' setting.
            Dim tempFile As String = RRdata.FileServer.ToTempFile(filename)
            If tempFile Is Nothing = False Then
                CVSControl.AddToDeleteList(tempFile)
                selectedCVFilename = filename
                CVSControl.ShowTab("Others")
                WebBrowser1.Navigate(tempFile)
            End If
        End If
    End Sub
    Private Sub FileSelected(ByVal filename As String)
        If selectedCVFilename = filename Then
            CVSControl.ShowTab("Others")
        End If
    End Sub
    Private Sub NewCandidate()
        ' Files with these extensions are handled by ShowCVPanel's NewCandidate, so this panel
        ' skips them.
        Dim ext As String = System.IO.Path.GetExtension(CVSControl.SelectedFile)
        If ext = ".doc" Or ext = ".docx" Or ext = ".txt" Or ext = ".rtf" Or ext = ".htm" Or ext = ".tmp" Then
            Exit Sub
        End If
        currentFileName = CVSControl.SelectedFile
        ' An empty selection means there is nothing to attach.
        If currentFileName = "" Then
            Exit Sub
        End If
        ' Removing before adding keeps a single subscription across repeated requests.
        RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
        AddHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
        RRdata.DisplayForms.ShowForm(GetType(Contact2), "New Candidate", "", RRModule.Candidates)
    End Sub
    Private Sub DocumentAdded(ByVal collection As RSObjectModel.CollectionBase, ByVal e As RSObjectModel.ItemEventArgs)
        Try
            ' Detaches at once so only the next added document is handled.
            RemoveHandler RSObjectModel.Application.Documents.OnItemCollectionAdd, AddressOf DocumentAdded
            bedo = CType(CType(e.Item, RSObjectModel.Document).DataObject, BusinessComponent)
            currentId = bedo.ActiveContact
            inspector = CType(CType(e.Item, RSObjectModel.Document).Inspector, Contact2)
            ' Moves the CV into the month folder when configured and attaches it by that path,
            ' using attachment type 2 as ShowCVPanel does.
            If RSObjectModel.Application.Settings.CVsToAssignedFolder Then
                RRdata.DataFiles.MoveFile(currentFileName, "CandidatesCVs\" & monthFolder & "\" & System.IO.Path.GetFileName(currentFileName))
                MakeAttachment(2, "CandidatesCVs\" & monthFolder & "\" & System.IO.Path.GetFileName(currentFileName))
            Else
                MakeAttachment(2, currentFileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same row layout as ShowCVPanel's MakeAttachment, but failures are reported in a message box.
    ''' </summary>
    Private Sub MakeAttachment(ByVal type As Integer, ByVal filename As String)
        Try
            Dim attach As DataRow = bedo.GetNewAttachment
            attach.BeginEdit()
            attach.Item("Id") = currentId
            attach.Item("Type") = 0
            attach.Item("AttachmentType") = type
            attach.Item("Ref") = filename
            attach.Item("Folder") = ""
            attach.Item("Filename") = System.IO.Path.GetFileName(filename)
            attach.Item("Text") = ""
            attach.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
